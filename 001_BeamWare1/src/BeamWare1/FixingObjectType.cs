using System;

namespace BeamWare1
{
	/// <summary>
	/// Type of a fixing object, identified by a key and shown with a label.
	/// </summary>
	public class FixingObjectType
	{
        /// <summary>
        /// Label for the user as shown in the item catalog, defaults to key
        /// </summary>
        private string label = "[unnamed]";

        /// <summary>
        /// Unique key to identify this fixing object type
        /// </summary>
        private string key = "[unnamed]";

		/// <summary>
		/// Constructor
        /// The key of the fixing object type
		/// </summary>
		public FixingObjectType(string theKey)
		{
            // Label starts as a copy of the key. Setting Key later does not change Label.
            key = theKey;
            label = theKey;
        }

        /// <summary>
        /// Unique key to identify this fixing object type
        /// </summary>
        public string Key
		{
            get { return key; }
            // Only the setters replace null with "[unnamed]". The constructor stores theKey
            // unchanged, even when it is null.
            set { key = (value == null ? "[unnamed]" : value); }
		}

        /// <summary>
        /// Label for the user as shown in the item catalog, defaults to key
        /// </summary>
        public string Label
        {
            get { return label; }
            set { label = (value == null ? "[unnamed]" : value); }
        }

        /// <summary>
        /// Returns a string containing the label
        /// </summary>
        public override string ToString()
        {
            return Label;
        }
	}
}
