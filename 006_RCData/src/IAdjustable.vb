''' <summary>
''' What amps and groups share: a named, placed member of a group whose settings can be adjusted
''' and saved. DALROTO's tree and panels reach both kinds through this interface.
''' </summary>
Public Interface IAdjustable
    Property Name() As String
    Property Location() As String
    ''' <summary>
    ''' The group holding this member; Nothing at the top of the system.
    ''' </summary>
    Property Parent() As IGroup
    ''' <summary>
    ''' The gain the member last took from its own control, kept apart from group changes.
    ''' </summary>
    Property RelativeGain() As Double
    ReadOnly Property UserEqualizer() As CEqualizer()
    ReadOnly Property UserHighPass() As CPass
    ReadOnly Property UserHighShelf() As CShelf
    ReadOnly Property UserLowShelf() As CShelf
    Function isAttributeEnabled(ByVal AttributeToFind As String) As Boolean
    ''' <summary>
    ''' Saves to the DSP when the settings changed more than MaxTime seconds ago.
    ''' </summary>
    Sub CheckDirty(ByVal MaxTime As Integer)
    Function SetModeRate(ByVal TurnOffDSP As Boolean) As Boolean
    Sub UpdateMyGrouping()
    Sub UpdateGrouping()
End Interface
