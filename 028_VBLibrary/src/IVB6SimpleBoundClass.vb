''' <summary>
''' Notifications to a data source about a property being changed by the user, mimicking the old BeforeUpdate and AfterUpdate
''' events used by classes bound to a VB6 Data Source, just like the DataControl's own Before- and After-Update events
''' </summary>
''' <remarks></remarks>
Public Interface IVB6SimpleBoundClass
    Event BoundPropertyChanged As BoundPropertyChangedEventHandler

    ''' <summary>
    ''' Following the BeforeUpdate and AfterUpdate pairing, ask CanPropertyChange before assigning
    ''' and call PropertyChanged after.
    ''' </summary>
    Function CanPropertyChange(propertyName As String) As Boolean
    Sub PropertyChanged(propertyName As String)
End Interface
