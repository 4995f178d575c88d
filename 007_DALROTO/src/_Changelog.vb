' Changelog

'The latest change is always at the top

'29 - 02 - 2012 Version 1.4.14.0
' LoadPreset|SavePreset (Feature Request)
' Same as ImportFromPreset|ExportToPreset button - UI change.
' Sliders - Now uses double_click instead of double. (Feature Request)
' Thru VerticallyStackedTinySpeakers.Show, AddSpeakerCTS, RearrangeTinySpeakers, doubleclick everything that makes
' a slider has been converted to use double_click rather than double_click. This was for the ICCS.

'8 - 03 - 2012 Version 1.4.15.0
'AddAscSpeakers - Pictureboxes no longer DoubleClickEnabled by default, keeps an odd exception from being thrown for no reason.
 

'Merge of main tree
 
'16 - 03 - 2012 Version 1.5.1.2
'Compressor control added for Ceiling Mounted Speakers.

'10 - 04 - 2012 Version 1.5.2.4
'Connecting to DMC Locally, refusal to connect on password failure.

'19 - 04 - 2012 Version 1.5.3.1
'Sensor Lines

'20 - 04 - 2012 Version 1.5.3.2
'Compressor Control for NB speakers

'14 - 05 - 2012 Version 1.6.0.0
'Automatic upload of changed firmware files to ENS Power.

'15 - 05 - 2012 Version 1.6.0.1
'Minor menu text changes

' 16  - 05 - 2012 Version 1.6.0.2
'Fix for not being able to load presets automatically.

' 16 - 05 - 2012 Version 1.6.0.3
'Updates for DD.

' 16 - 05 - 2012 Version 1.6.0.4
'Updated for DD, fixes for ENS power to ignore 7018 and 181e. Fix for LON Menu text.

' 23 - 05 - 2012 Version 1.6.1.0
' Further development started.
