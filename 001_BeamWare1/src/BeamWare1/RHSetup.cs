/*
 * Holds per-lobe beam parameters in parallel arrays, together with the global ic, x, y and
 * mechanical angle, and reads and writes them as a binary file. load reads a version number and
 * then a layout. Version 1 has exactly two lobe records, and version 2 has as many records as
 * lobes says. An optional low-cut block may follow either layout. save writes version 1 when lobes
 * is at most 2 and version 2 otherwise. It appends the low-cut block only when some lobe has a
 * frequency index of 0 or more.
 */
using System;
using System.IO;

namespace BeamWare1
{
    public class RHSetup
    {
        /// <summary>
        /// Defaults describe one lobe using its angle, at 0 dB, with no low-cut filter.
        /// </summary>
        public RHSetup()
        {
            fileversion = 1;

            ic=1;
            x=0;
            y=0;
            mechanicalAngle=0;
            lobes=1;

            lobeSize = new int[1]{5};
            lobeCenter = new int[1]{9};
            lobeAngle = new float[1];
            focalPointHeight = new float[1]{2.0f};
            focalPointDistance = new float[1]{10.0f};
            useLobeAngle = new int[1]{1};//default is 1=use angle
            relativeLevel = new float[1];//default is 0db=0
            highPassFrequencyIndex = new int[1]{-1};//default is -1, i.e. none
        }

        /// <summary>
        /// Set by load from the file, and by save to the layout it chose.
        /// </summary>
        private int fileversion;

        public int ic;
        public float x,y;
        public float mechanicalAngle;
        public int lobes;
        public int[] lobeSize;
        public int[] lobeCenter;
        public float[] lobeAngle;
        public float[] focalPointHeight;
        public float[] focalPointDistance;
        public int[] useLobeAngle;//0=use height and distance, 1=use angle
        public float[] relativeLevel;//0db is default
        public int[] highPassFrequencyIndex;//-1 if not present shelving filter LoCut

        /// <summary>
        /// Throws for unknown versions and returns true otherwise. A version 1 file always yields
        /// arrays of length 2, whatever lobes value it stores.
        /// </summary>
        public bool load(string filename)
        {
            BinaryReader br = new BinaryReader(File.OpenRead(filename));

            fileversion = br.ReadInt32();

            // In version 1 the first lobe record has no relative level, so it is set to 0 dB; only
            // the second record carries one.
            if(fileversion==1)//BeamWare v 1.1
            {
                ic = br.ReadInt32();
                x = br.ReadSingle();
                y = br.ReadSingle();

                mechanicalAngle = br.ReadSingle();

                lobes = br.ReadInt32();

                lobeSize = new int[2];
                lobeCenter = new int[2];
                lobeAngle = new float[2];
                focalPointHeight = new float[2];
                focalPointDistance = new float[2];
                useLobeAngle = new int[2];
                relativeLevel = new float[2];
                highPassFrequencyIndex = new int[2];

                lobeSize[0]=br.ReadInt32();
                lobeCenter[0]=br.ReadInt32();
                lobeAngle[0]=br.ReadSingle();
                focalPointHeight[0]=br.ReadSingle();
                focalPointDistance[0]=br.ReadSingle();
                useLobeAngle[0]=br.ReadInt32();
                relativeLevel[0]=0.0f;
                highPassFrequencyIndex[0]=-1;

                lobeSize[1]=br.ReadInt32();
                lobeCenter[1]=br.ReadInt32();
                lobeAngle[1]=br.ReadSingle();
                focalPointHeight[1]=br.ReadSingle();
                focalPointDistance[1]=br.ReadSingle();
                useLobeAngle[1]=br.ReadInt32();
                relativeLevel[1]=br.ReadSingle();
                highPassFrequencyIndex[1]=-1;
            }
            else if(fileversion==2)//BeamWare 1.2
            {
                // Version 2 has a reserved integer after the version; save writes int.MaxValue
                // there, and load ignores it.
                int reserved = br.ReadInt32();

                ic = br.ReadInt32();
                x = br.ReadSingle();
                y = br.ReadSingle();

                mechanicalAngle = br.ReadSingle();

                lobes = br.ReadInt32();

                // Arrays must be sized from the lobes value just read, before the per-lobe loop
                // indexes them.
                initArrays();

                for(int i=0;i<lobes;i++)
                {
                    lobeSize[i]=br.ReadInt32();
                    lobeCenter[i]=br.ReadInt32();
                    lobeAngle[i]=br.ReadSingle();
                    focalPointHeight[i]=br.ReadSingle();
                    focalPointDistance[i]=br.ReadSingle();
                    useLobeAngle[i]=br.ReadInt32();
                    relativeLevel[i]=br.ReadSingle();
                    highPassFrequencyIndex[i]=-1;
                }
            }
            else
            {
                br.Close();
                // The reader is closed before throwing, so the file is released.
                throw new Exception("You need to Upgrade DALROTO to read this file!");
            }

            // The low-cut block is optional. When the stream ends here, lowCutMarker stays 0 and every
            // index keeps -1.
            int lowCutMarker=0;
            // A file that ends after the lobe records makes ReadInt32 throw EndOfStreamException,
            // which counts as no low-cut block.
            try
            {
                lowCutMarker = br.ReadInt32();
            }
            catch(EndOfStreamException){}
            if(lowCutMarker == 1)
            {
                for(int i=0;i<lobes;i++)
                {
                    // Each lobe stores a frequency value, which is mapped back to an index into
                    // SBTools.Frequency.
                    int storedFrequency = br.ReadInt32();
                    if(storedFrequency > 0)
                    {
                        for(int u=0;u<SBTools.Frequency.Length;u++)
                        {
                            // An exact match picks that index. A value between two table entries
                            // picks the lower one; with a table of 100 and 125, a stored 110 gives
                            // index 0. Values outside the table leave -1.
                            if(storedFrequency == SBTools.Frequency[u])
                            {
                                highPassFrequencyIndex[i]=u;
                                break;
                            }
                            if(u < SBTools.Frequency.Length - 1)
                            {
                                if(storedFrequency > SBTools.Frequency[u] && storedFrequency < SBTools.Frequency[u+1])
                                {
                                    highPassFrequencyIndex[i]=u;
                                    break;
                                }
                            }
                        }
                    }
                    else
                    {
                        // A stored value of 0 or less means no filter.
                        highPassFrequencyIndex[i]=-1;
                    }
                }
            }

            br.Close();
            return true;
        }

        /// <summary>
        /// Reallocates all eight arrays to length lobes and discards the old values. All entries
        /// become 0, including highPassFrequencyIndex, where -1 rather than 0 means no filter.
        /// </summary>
        public void initArrays()
        {
            lobeSize=new int[lobes];
            lobeCenter=new int[lobes];
            lobeAngle = new float[lobes];
            focalPointHeight=new float[lobes];
            focalPointDistance=new float[lobes];
            useLobeAngle=new int[lobes];
            relativeLevel=new float[lobes];
            highPassFrequencyIndex=new int[lobes];
        }

        /// <summary>
        /// Returns false if any write throws.
        /// </summary>
        public bool save(string filename)
        {
            try
            {
                BinaryWriter bw = new BinaryWriter(File.Create(filename));

                // Version 1 writes lobe 0 and the last array entry; with a single lobe the same
                // record is written twice. Only the second record includes relativeLevel, matching
                // load.
                if(lobes<=2)
                {
                    fileversion=1;
                    bw.Write(fileversion);

                    bw.Write(ic);
                    bw.Write(x);
                    bw.Write(y);

                    bw.Write(mechanicalAngle);

                    bw.Write(lobes);

                    bw.Write(lobeSize[0]);
                    bw.Write(lobeCenter[0]);
                    bw.Write(lobeAngle[0]);
                    bw.Write(focalPointHeight[0]);
                    bw.Write(focalPointDistance[0]);
                    bw.Write(useLobeAngle[0]);

                    bw.Write(lobeSize[lobeSize.Length-1]);
                    bw.Write(lobeCenter[lobeSize.Length-1]);
                    bw.Write(lobeAngle[lobeSize.Length-1]);
                    bw.Write(focalPointHeight[lobeSize.Length-1]);
                    bw.Write(focalPointDistance[lobeSize.Length-1]);
                    bw.Write(useLobeAngle[lobeSize.Length-1]);
                    bw.Write(relativeLevel[lobeSize.Length-1]);
                }
                else
                {
                    fileversion=2;
                    bw.Write(fileversion);

                    // Fills the reserved version 2 slot that load skips.
                    bw.Write(int.MaxValue);

                    bw.Write(ic);
                    bw.Write(x);
                    bw.Write(y);

                    bw.Write(mechanicalAngle);

                    bw.Write(lobes);

                    for(int i=0; i<lobes; i++)
                    {
                        bw.Write(lobeSize[i]);
                        bw.Write(lobeCenter[i]);
                        bw.Write(lobeAngle[i]);
                        bw.Write(focalPointHeight[i]);
                        bw.Write(focalPointDistance[i]);
                        bw.Write(useLobeAngle[i]);
                        bw.Write(relativeLevel[i]);
                    }
                }

                bool hasLowCut=false;

                // One non-negative index is enough to write the block.
                foreach(int frequencyIndex in highPassFrequencyIndex)
                {
                    if(frequencyIndex>=0)
                    {
                        hasLowCut=true;
                    }
                }

                if(hasLowCut)
                {
                    int lowCutMarker = 1;
                    bw.Write(lowCutMarker);

                    for(int i=0;i<highPassFrequencyIndex.Length;i++)
                    {
                        // -1 is written as 0, which load reads back as no filter. Other indices
                        // are written as their frequency value, so load matches them back by
                        // value.
                        if(highPassFrequencyIndex[i]==-1)
                        {
                            bw.Write(0);
                        }
                        else
                        {
                            bw.Write(SBTools.Frequency[highPassFrequencyIndex[i]]);
                        }
                    }
                }



                bw.Close();
                return true;
            }
            catch{return false;}
        }
    }
}
