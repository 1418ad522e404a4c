Imports System.ComponentModel
Public Interface IVB6DataSource

    ''' <summary>
    ''' Equivalent to VB6's DataBindings collection by a control currently bound to data. It has two purposes:
    ''' a) Tell a control's local variable passed as argument (typically, but not necessarily, ME.cControl) that
    '''    Refresh the UI fields bound to the datasource's record pointed by it's current position; and,
    ''' b) Update the control's local variable with the UI values of the same record at the time the control loses
    '''    the focus or when an explicit call to .Update is issued
    ''' </summary>
    ''' <param name="ctrl"></param>
    ''' <remarks></remarks>
    Sub UpdateBoundControl(ctrl As IVB6BoundControl)

    ''' <summary>
    ''' Collects the values in a BoundControl instance and writes them to the corresponding field in the current
    ''' position in the DataSource recordset. The BoundControl's DataChanged flag can be used to determine if the
    ''' value has changed.
    ''' </summary>
    ''' <param name="ctrl"></param>
    ''' <remarks></remarks>
    Sub UpdateDataSource(ctrl As IVB6BoundControl)

    ''' <summary>
    ''' Plain EventHandler events, so handlers receive only sender and EventArgs, with no extra
    ''' data.
    ''' </summary>
    Event DataSourceClose As EventHandler
    Event DataSourceOpen As EventHandler
End Interface

''' <summary>
''' Adds registration on top of IVB6DataSource. Per the summaries, a control keeps receiving
''' notifications until RemoveBoundControl is called for it.
''' </summary>
Public Interface IVB6DataSourceSimple
    Inherits IVB6DataSource

    ''' <summary>
    ''' Registers a control as using a datasource so that the datasource sends event notifications to the
    ''' BoundControl subscriber when it actually changes.
    ''' </summary>
    ''' <param name="ctrl"></param>
    ''' <remarks></remarks>
    Sub AddBoundControl(ctrl As IVB6BoundControl)

    ''' <summary>
    ''' Terminate the link between a BoundControl and the datasource by removing the subscription to update events.
    ''' </summary>
    ''' <param name="ctrl"></param>
    ''' <remarks></remarks>
    Sub RemoveBoundControl(ctrl As IVB6BoundControl)
End Interface

''' <summary>
''' DataSource is an untyped Object, while RealDataSource is typed IVB6DataSource. The two are
''' separate properties, and setting one does not by its signature set the other.
''' </summary>
Public Interface IVB6BoundControl
    ''' <summary>
    ''' BoundValue is untyped, so the data source's value reaches the control without conversion by
    ''' this contract.
    ''' </summary>
    Property BoundValue() As Object
    ''' <summary>
    ''' UpdateDataSource can use this flag to tell whether the control's value changed since the
    ''' last refresh.
    ''' </summary>
    Property DataChanged() As Boolean
    Property DataField() As String
    Property DataFormat() As VB6StdDataFormat
    Property DataMember() As String
    Property DataSource() As Object
    Property RealDataSource() As IVB6DataSource
End Interface

''' <summary>
''' Interface used by classic VB6 data-aware classes acting as a data source 
''' </summary>
''' <remarks></remarks>
Public Interface IVB6DataSourceClass
    ''' <summary>
    ''' Callback from a class managed by this interface that a DataMember's value has changed. 
    ''' </summary>
    ''' <param name="dataMember"></param>
    ''' <remarks></remarks>
    Sub DataMemberChanged(dataMember As String)

    ''' <summary>
    ''' Read-only. GetDataMember below takes both arguments ByRef, so the class can write the data
    ''' back through Data and may also change the name the caller sees.
    ''' </summary>
    ReadOnly Property DataMembers() As VB6DataMembers

    ''' <summary>
    ''' Handler passed to contained classes so they can ask this class for DataMembers values. 
    ''' </summary>
    ''' <param name="dataMember"></param>
    ''' <param name="Data"></param>
    ''' <remarks></remarks>
    Sub GetDataMember(ByRef dataMember As String, ByRef Data As Object)
End Interface
