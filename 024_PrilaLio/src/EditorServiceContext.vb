' Lets a component designer open a property's UITypeEditor outside the property grid by acting as
' the editor service, type descriptor context and service provider that the editor receives.
' EditValue builds a context for the named property, passes it to the editor in both roles, and
' writes back the result. The verb constructor instead adds a designer verb that opens the
' collection editor for the property's current value. Change notifications and service lookups go
' through the component's site, and the change service is fetched once and then cached.
Imports System,System.Collections.Generic
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports System.Windows.Forms

Friend Class EditorServiceContext
    Implements IWindowsFormsEditorService, ITypeDescriptorContext, IServiceProvider

    ''' <summary>
    ''' Filled on first use of ChangeService; stays Nothing while the site offers no such service.
    ''' </summary>
    Private _componentChangeSvc As IComponentChangeService
    Private _designer As ComponentDesigner
    ''' <summary>
    ''' Property being edited; stays Nothing when none is given and the default property is not a
    ''' collection.
    ''' </summary>
    Private _property As PropertyDescriptor

    Friend Sub New(ByVal designer As ComponentDesigner)
        Me._designer = designer
    End Sub

    Friend Sub New(ByVal designer As ComponentDesigner, ByVal prop As PropertyDescriptor)
        Me._designer = designer
        Me._property = prop
        ' With no property given, it falls back to the component's default property, but only if
        ' that type implements ICollection.
        If prop Is Nothing Then
            prop = TypeDescriptor.GetDefaultProperty(designer.Component)
            If (prop IsNot Nothing) AndAlso GetType(ICollection).IsAssignableFrom(prop.PropertyType) Then
                Me._property = prop
            End If
        End If
    End Sub

    Friend Sub New(ByVal designer As ComponentDesigner, ByVal prop As PropertyDescriptor, ByVal newVerbText As String)
        Me.New(designer, prop)
        ' The verb's handler reads _property, so it needs a property that was either given or
        ' resolved as the default collection property.
        Me._designer.Verbs.Add(New DesignerVerb(newVerbText, AddressOf Me.OnEditItems))
    End Sub

    Public Shared Function EditValue(ByVal designer As ComponentDesigner, ByVal objectToChange As Object, ByVal propName As String) As Object
        ' Looks up the descriptor by exact name; the next lines assume the property exists and has
        ' a UITypeEditor.
        Dim prop As PropertyDescriptor = TypeDescriptor.GetProperties(objectToChange)(propName)
        Dim context As New EditorServiceContext(designer, prop)
        Dim editor As System.Drawing.Design.UITypeEditor = TryCast(prop.GetEditor(GetType(UITypeEditor)), UITypeEditor)
        Dim oldValue As Object = prop.GetValue(objectToChange)
        ' The same object is passed as both context and service provider, so the editor gets
        ' GetService, change notifications and ShowDialog from here.
        Dim newValue As Object = editor.EditValue(context, context, oldValue)

        ' This is a reference comparison: an editor that changes the same collection in place
        ' returns the same object, so nothing is set.
        If newValue IsNot oldValue Then
            Try
                ' A CheckoutException from SetValue is swallowed and the edited value is still
                ' returned.
                prop.SetValue(objectToChange, newValue)
            Catch e As CheckoutException
            End Try
        End If
        Return newValue
    End Function

    Private Sub OnEditItems(ByVal sender As Object, ByVal e As EventArgs)
        ' Reads the value from the designer's own component, the one this verb belongs to.
        Dim value As Object = Me._property.GetValue(Me._designer.Component)

        If value IsNot Nothing Then
            ' Only a CollectionEditor is opened; any other editor kind is ignored.
            Dim editor As CollectionEditor = TryCast(TypeDescriptor.GetEditor(value, GetType(UITypeEditor)), CollectionEditor)
            If editor IsNot Nothing Then
                editor.EditValue(Me, Me, value)
            End If
        End If
    End Sub

    Private Sub OnComponentChanged() Implements ITypeDescriptorContext.OnComponentChanged
        ' Old and new values go as Nothing; only the component and member are reported.
        Me.ChangeService.OnComponentChanged(Me._designer.Component, Me._property, Nothing, Nothing)
    End Sub

    Private Function OnComponentChanging() As Boolean Implements ITypeDescriptorContext.OnComponentChanging
        Try
            Me.ChangeService.OnComponentChanging(Me._designer.Component, Me._property)
        Catch ex As CheckoutException
            ' Only the shared Canceled instance becomes False, so the editor drops the change; any
            ' other checkout failure is rethrown.
            If ex Is CheckoutException.Canceled Then Return False
            Throw
        End Try
        Return True
    End Function

    Private Function GetService(ByVal serviceType As Type) As Object Implements IServiceProvider.GetService
        ' Requests for the editor's own interfaces are answered by this object; others go to the
        ' component's site, or get Nothing when it is unsited.
        If (serviceType Is GetType(ITypeDescriptorContext)) OrElse (serviceType Is GetType(IWindowsFormsEditorService)) Then
            Return Me
        End If
        If Me._designer.Component.Site IsNot Nothing Then
            Return Me._designer.Component.Site.GetService(serviceType)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Empty body: a drop-down editor gets no drop-down from this context.
    ''' </summary>
    Private Sub CloseDropDown() Implements IWindowsFormsEditorService.CloseDropDown
    End Sub

    Private Sub DropDownControl(ByVal control As System.Windows.Forms.Control) Implements IWindowsFormsEditorService.DropDownControl
    End Sub

    Private Function ShowDialog(ByVal dialog As Form) As DialogResult Implements IWindowsFormsEditorService.ShowDialog
        ' Prefers the host's IUIService; otherwise the dialog is owned by the component when it is
        ' an IWin32Window, else it has no owner.
        Dim uis As IUIService = DirectCast(Me.GetService(GetType(IUIService)), IUIService)
        If uis IsNot Nothing Then
            Return uis.ShowDialog(dialog)
        End If
        Return dialog.ShowDialog(TryCast(Me._designer.Component, IWin32Window))
    End Function

    Private ReadOnly Property ChangeService() As IComponentChangeService
        Get
            If Me._componentChangeSvc Is Nothing Then
                Me._componentChangeSvc = DirectCast(Me.GetService(GetType(IComponentChangeService)), IComponentChangeService)
            End If
            Return Me._componentChangeSvc
        End Get
    End Property

    ''' <summary>
    ''' Nothing when the component has no site.
    ''' </summary>
    Private ReadOnly Property Container() As IContainer Implements ITypeDescriptorContext.Container
        Get
            If Me._designer.Component.Site IsNot Nothing Then
                Return Me._designer.Component.Site.Container
            End If
            Return Nothing
        End Get
    End Property


    Private ReadOnly Property Instance() As Object Implements ITypeDescriptorContext.Instance
        Get
            Return Me._designer.Component
        End Get
    End Property

    Private ReadOnly Property PropertyDescriptor() As PropertyDescriptor Implements ITypeDescriptorContext.PropertyDescriptor
        Get
            Return Me._property
        End Get
    End Property

End Class
