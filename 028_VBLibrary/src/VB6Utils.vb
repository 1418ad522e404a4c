' Helpers that the VB6 controls and the run-time share: raising events by name, control-array indexes, twips and
' pixels, the ProgId map behind CreateObject6, data binding of bound controls.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

''' <summary>ProgId (case-insensitive) to the class that answers to it.</summary>
Public Class VB6TypeDictionary
    Inherits Dictionary(Of String, Type)

    Public Sub New()
        MyBase.New(StringComparer.OrdinalIgnoreCase)
    End Sub

    Public Function GetValue(key As String, defaultValue As Type) As Type
        Dim found As Type = Nothing
        If key IsNot Nothing AndAlso TryGetValue(key, found) Then Return found
        Return defaultValue
    End Function
End Class

Public NotInheritable Class VB6Utils

    Private Sub New()
    End Sub

#Region "Events"

    ''' <summary>
    ''' Set by a control just before it calls its base class's handler, when it raises the event itself with its own
    ''' signature: the base then leaves that event alone (it is read once and cleared).
    ''' </summary>
    Public Shared Property IgnoreThisEvent As String

    ''' <summary>True, and clears the mark, when a derived control said it raises eventName itself.</summary>
    Friend Shared Function TakeIgnoredEvent(eventName As String) As Boolean
        If IgnoreThisEvent IsNot Nothing AndAlso String.Equals(IgnoreThisEvent, eventName, StringComparison.OrdinalIgnoreCase) Then
            IgnoreThisEvent = Nothing
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Raises the event named eventName of sender with args (ByRef arguments are written back into args): each
    ''' handler of the event runs, through the dispatcher of the event's delegate type where there is one.
    ''' </summary>
    Public Shared Sub DispatchEvent(sender As Object, eventName As String, args() As Object)
        Dim handlers As [Delegate] = GetEventDelegate(sender, eventName)
        If handlers Is Nothing Then Return
        Dim dispatcher As Events.VB6EventDispatcherBase = GetDispatcher(handlers.GetType())
        For Each handler In handlers.GetInvocationList()
            If dispatcher IsNot Nothing Then
                dispatcher.Dispatch(handler, -1, args)
            Else
                InvokeHandler(handler, args)
            End If
        Next
    End Sub

    ''' <summary>The delegate behind an event declared in Visual Basic (its field is the event's name + "Event").</summary>
    Friend Shared Function GetEventDelegate(sender As Object, eventName As String) As [Delegate]
        If sender Is Nothing Then Return Nothing
        Dim t As Type = sender.GetType()
        Do While t IsNot Nothing
            Dim f As FieldInfo = t.GetField(eventName & "Event", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly Or BindingFlags.IgnoreCase)
            If f IsNot Nothing AndAlso GetType([Delegate]).IsAssignableFrom(f.FieldType) Then
                Return CType(f.GetValue(sender), [Delegate])
            End If
            t = t.BaseType
        Loop
        Return Nothing
    End Function

    Private Shared ReadOnly s_dispatchers As New Dictionary(Of Type, Type)

    ''' <summary>The dispatcher class of a delegate type: XxxEventHandler is served by XxxEventDispatcher beside it.</summary>
    Private Shared Function GetDispatcher(delegateType As Type) As Events.VB6EventDispatcherBase
        Dim dispatcherType As Type = Nothing
        SyncLock s_dispatchers
            If Not s_dispatchers.TryGetValue(delegateType, dispatcherType) Then
                Dim name As String = delegateType.FullName
                If name IsNot Nothing AndAlso name.EndsWith("Handler", StringComparison.Ordinal) Then
                    Dim candidate As String = name.Substring(0, name.Length - "Handler".Length) & "Dispatcher"
                    dispatcherType = delegateType.Assembly.GetType(candidate)
                    If dispatcherType Is Nothing Then dispatcherType = GetType(VB6Utils).Assembly.GetType("VBLibrary.Events." & delegateType.Name.Substring(0, delegateType.Name.Length - "Handler".Length) & "Dispatcher")
                    If dispatcherType IsNot Nothing AndAlso Not GetType(Events.VB6EventDispatcherBase).IsAssignableFrom(dispatcherType) Then dispatcherType = Nothing
                End If
                s_dispatchers(delegateType) = dispatcherType
            End If
        End SyncLock
        If dispatcherType Is Nothing Then Return Nothing
        Return CType(Activator.CreateInstance(dispatcherType), Events.VB6EventDispatcherBase)
    End Function

    ''' <summary>Calls a handler with args; the values of its ByRef parameters come back in args.</summary>
    Friend Shared Sub InvokeHandler(handler As [Delegate], args() As Object)
        Try
            handler.DynamicInvoke(args) ' also for compiled wrappers (the control-array joins), whose Method takes their closure first
        Catch ex As TargetInvocationException When ex.InnerException IsNot Nothing
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
    End Sub

    ''' <summary>Raises a control's VB6 Validate(Cancel) event from the .NET Validating event.</summary>
    Public Shared Sub DispatchValidate(ctrl As IVB6Component, e As CancelEventArgs)
        Dim cancel As Boolean = e.Cancel
        Events.VB6CancelEventDispatcher.Raise(ctrl, "Validate", cancel)
        e.Cancel = cancel
    End Sub

    ''' <summary>
    ''' Whether the code runs inside a designer. Migrated controls skip their run-time set-up there.
    ''' </summary>
    Public Shared ReadOnly Property IsDesignMode As Boolean
        Get
            Return LicenseManager.UsageMode = LicenseUsageMode.Designtime
        End Get
    End Property

#End Region

#Region "Control arrays"

    Private Shared ReadOnly s_arrayIndexes As New ConditionalWeakTable(Of Object, StrongBox(Of Short))

    Friend Shared Sub SetControlIndex(ctrl As Object, index As Short)
        s_arrayIndexes.Remove(ctrl)
        s_arrayIndexes.Add(ctrl, New StrongBox(Of Short)(index))
    End Sub

    ''' <summary>The Index of a control array element; -1 for a control that belongs to no array.</summary>
    Public Shared Function GetControlIndex(ctrl As Object) As Short
        Dim box As StrongBox(Of Short) = Nothing
        If ctrl IsNot Nothing AndAlso s_arrayIndexes.TryGetValue(ctrl, box) Then Return box.Value
        Return -1
    End Function

#End Region

#Region "ProgIds"

    Private Shared s_typesWithProgId As VB6TypeDictionary
    Private Shared ReadOnly s_parsed As New HashSet(Of Assembly)

    ''' <summary>
    ''' ProgId to class, for every class of the loaded assemblies that carries a VB6Object or a ProgId attribute.
    ''' </summary>
    Public Shared ReadOnly Property TypesWithProgID As VB6TypeDictionary
        Get
            If s_typesWithProgId Is Nothing Then
                s_typesWithProgId = New VB6TypeDictionary()
                AddHandler AppDomain.CurrentDomain.AssemblyLoad, Sub(s, e) ParseAssembly(e.LoadedAssembly, False)
                For Each asm In AppDomain.CurrentDomain.GetAssemblies()
                    ParseAssembly(asm, False)
                Next
            End If
            Return s_typesWithProgId
        End Get
    End Property

    ''' <summary>Adds the classes of an assembly that answer to a ProgId (and of the assemblies it references).</summary>
    Public Shared Sub ParseAssembly(asm As Assembly, parseReferences As Boolean)
        If asm Is Nothing OrElse asm.IsDynamic Then Return
        Dim map As VB6TypeDictionary = TypesWithProgID
        SyncLock s_parsed
            If Not s_parsed.Add(asm) Then Return
        End SyncLock
        Dim types As Type()
        Try
            types = asm.GetTypes()
        Catch ex As ReflectionTypeLoadException
            types = ex.Types
        End Try
        For Each t In types
            If t Is Nothing OrElse Not t.IsClass OrElse t.IsAbstract Then Continue For
            Dim progId As String = Nothing
            Try
                Dim vb6 = CType(Attribute.GetCustomAttribute(t, GetType(VB6ObjectAttribute), False), VB6ObjectAttribute)
                If vb6 IsNot Nothing Then
                    progId = vb6.ProgId
                Else
                    Dim com = CType(Attribute.GetCustomAttribute(t, GetType(Runtime.InteropServices.ProgIdAttribute), False), Runtime.InteropServices.ProgIdAttribute)
                    If com IsNot Nothing Then progId = com.Value
                End If
            Catch
                Continue For
            End Try
            If Not String.IsNullOrEmpty(progId) Then
                SyncLock map
                    If Not map.ContainsKey(progId) Then map.Add(progId, t)
                End SyncLock
            End If
        Next
        If parseReferences Then
            For Each ref In asm.GetReferencedAssemblies()
                Try
                    ParseAssembly(Assembly.Load(ref), True)
                Catch
                End Try
            Next
        End If
    End Sub

#End Region

#Region "Coordinates"

    ''' <summary>Twips per pixel of the screen (15 at 96 dots per inch).</summary>
    Friend Shared ReadOnly Property TwipsPerPixelX As Single
        Get
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                Return 1440.0F / g.DpiX
            End Using
        End Get
    End Property

    Friend Shared ReadOnly Property TwipsPerPixelY As Single
        Get
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                Return 1440.0F / g.DpiY
            End Using
        End Get
    End Property

    ''' <summary>Pixels to the container's scale (twips unless the container sets another ScaleMode).</summary>
    Public Shared Function FromPixelX(ctrl As Object, x As Integer, isSize As Boolean) As Single
        Dim cc = TryCast(ctrl, IVB6ControlContainer)
        If cc IsNot Nothing Then Return cc.FromPixelsX(x, isSize)
        Return x * TwipsPerPixelX
    End Function

    Public Shared Function FromPixelY(ctrl As Object, y As Integer, isSize As Boolean, ignoreMenu As Boolean) As Single
        Dim cc = TryCast(ctrl, IVB6ControlContainer)
        If cc IsNot Nothing Then Return cc.FromPixelsY(y, isSize, ignoreMenu)
        Return y * TwipsPerPixelY
    End Function

    Public Shared Function TwipsToPixelPoint(x As Single, y As Single) As Point
        Return New Point(CInt(x / TwipsPerPixelX), CInt(y / TwipsPerPixelY))
    End Function

    ''' <summary>Converts pixels to a VB6 scale mode (twips, points, pixels, inches, millimeters, centimeters).</summary>
    Friend Shared Function PixelsToScale(pixels As Single, scaleMode As VBRUN.ScaleModeConstants, horizontal As Boolean) As Single
        Dim twips As Single = pixels * If(horizontal, TwipsPerPixelX, TwipsPerPixelY)
        Select Case scaleMode
            Case VBRUN.ScaleModeConstants.vbPixels, VBRUN.ScaleModeConstants.vbUser : Return pixels
            Case VBRUN.ScaleModeConstants.vbPoints : Return twips / 20.0F
            Case VBRUN.ScaleModeConstants.vbInches : Return twips / 1440.0F
            Case VBRUN.ScaleModeConstants.vbMillimeters : Return twips / 56.7F
            Case VBRUN.ScaleModeConstants.vbCentimeters : Return twips / 567.0F
            Case VBRUN.ScaleModeConstants.vbCharacters : Return twips / If(horizontal, 120.0F, 240.0F)
            Case Else : Return twips
        End Select
    End Function

    Friend Shared Function ScaleToPixels(value As Single, scaleMode As VBRUN.ScaleModeConstants, horizontal As Boolean) As Single
        Dim one As Single = PixelsToScale(1, scaleMode, horizontal)
        Return value / one
    End Function

    ''' <summary>The VB6 mouse state: button (1 left, 2 right, 4 middle), shift (1 Shift, 2 Ctrl, 4 Alt), position.</summary>
    Public Shared Sub GetMouseInfo(ctrl As Object, ByRef button As Short, ByRef shift As Short, ByRef x As Single, ByRef y As Single, scaleMode As Integer)
        button = ToVB6Button(Control.MouseButtons)
        shift = ToVB6Shift(Control.ModifierKeys)
        Dim c = TryCast(ctrl, Control)
        Dim p As Point = Control.MousePosition
        If c IsNot Nothing AndAlso c.IsHandleCreated Then p = c.PointToClient(p)
        x = PixelsToScale(p.X, CType(scaleMode, VBRUN.ScaleModeConstants), True)
        y = PixelsToScale(p.Y, CType(scaleMode, VBRUN.ScaleModeConstants), False)
    End Sub

    Friend Shared Function ToVB6Button(buttons As MouseButtons) As Short
        Dim result As Short = 0
        If (buttons And MouseButtons.Left) <> 0 Then result = result Or 1S
        If (buttons And MouseButtons.Right) <> 0 Then result = result Or 2S
        If (buttons And MouseButtons.Middle) <> 0 Then result = result Or 4S
        Return result
    End Function

    Friend Shared Function ToVB6Shift(keys As Keys) As Short
        Dim result As Short = 0
        If (keys And Keys.Shift) = Keys.Shift Then result = result Or 1S
        If (keys And Keys.Control) = Keys.Control Then result = result Or 2S
        If (keys And Keys.Alt) = Keys.Alt Then result = result Or 4S
        Return result
    End Function

    Public Shared Function TextWidth(text As String, gr As Graphics, font As Font) As Integer
        Return CInt(Math.Ceiling(gr.MeasureString(text, font, PointF.Empty, StringFormat.GenericTypographic).Width))
    End Function

    Public Shared Function TextHeight(text As String, gr As Graphics, font As Font) As Integer
        Return CInt(Math.Ceiling(gr.MeasureString(text, font, PointF.Empty, StringFormat.GenericTypographic).Height))
    End Function

#End Region

#Region "Controls"

    Public Shared Function GetControlHandle(ctrl As Control) As Integer
        Return ctrl.Handle.ToInt32()
    End Function

    ''' <summary>The container of a control (its form when it sits directly on one).</summary>
    Public Shared Function GetControlParent(ctrl As Control) As Object
        Return ctrl.Parent
    End Function

    ''' <summary>The controls that share a container with ctrl (ctrl included).</summary>
    Public Shared Function GetControlsOnSameParent(ctrl As Control) As IEnumerable(Of Control)
        If ctrl.Parent Is Nothing Then Return Nothing
        Return ctrl.Parent.Controls.Cast(Of Control)().ToList()
    End Function

    ''' <summary>VB6 Align of a control, from its Dock.</summary>
    Public Shared Function AlignGet(ctrl As Control) As VBRUN.AlignConstants
        Select Case ctrl.Dock
            Case DockStyle.Top : Return VBRUN.AlignConstants.vbAlignTop
            Case DockStyle.Bottom : Return VBRUN.AlignConstants.vbAlignBottom
            Case DockStyle.Left : Return VBRUN.AlignConstants.vbAlignLeft
            Case DockStyle.Right : Return VBRUN.AlignConstants.vbAlignRight
            Case Else : Return VBRUN.AlignConstants.vbAlignNone
        End Select
    End Function

    Public Shared Sub AlignSet(ctrl As Control, value As VBRUN.AlignConstants)
        Select Case value
            Case VBRUN.AlignConstants.vbAlignTop : ctrl.Dock = DockStyle.Top
            Case VBRUN.AlignConstants.vbAlignBottom : ctrl.Dock = DockStyle.Bottom
            Case VBRUN.AlignConstants.vbAlignLeft : ctrl.Dock = DockStyle.Left
            Case VBRUN.AlignConstants.vbAlignRight : ctrl.Dock = DockStyle.Right
            Case Else : ctrl.Dock = DockStyle.None
        End Select
    End Sub

    ''' <summary>Records a component on its form and returns the form, which becomes the component's Parent.</summary>
    Public Shared Function SetParentForm(component As Component, container As IVB6ComponentContainer) As Object
        If container IsNot Nothing AndAlso Not container.Components6.Contains(component) Then container.Components6.Add(component)
        Return container
    End Function

    ''' <summary>
    ''' The Tag that the designer gave a collection item (tab, node, list item) goes to the item: its Key travels
    ''' before a tab character, the rest is the Tag.
    ''' </summary>
    Public Shared Function SplitAssignTagProperty(item As Object, tag As Object) As Object
        Dim text = TryCast(tag, String)
        If text Is Nothing Then Return tag
        Dim tabAt As Integer = text.IndexOf(ControlChars.Tab)
        If tabAt < 0 Then Return tag
        CallByName(item, "Key", CallType.Let, text.Substring(0, tabAt))
        Return text.Substring(tabAt + 1)
    End Function

    ''' <summary>Image of an ImageList as VB6 gives it (1-based number or key) to a .NET index (0-based) or key.</summary>
    Public Shared Function ConvertImageListIndex(image As Object, oneBased As Boolean) As Object
        If image Is Nothing OrElse TypeOf image Is String Then Return image
        If IsNumeric(image) Then
            Dim n As Integer = CInt(image)
            If n = 0 AndAlso oneBased Then Return Nothing
            Return n
        End If
        Return image
    End Function

#End Region

#Region "Data binding"

    ''' <summary>Binds a control to the data source given by DataSource and DataMember, leaving the previous one.</summary>
    Public Shared Sub SetRealDataSource(ctrl As IVB6BoundControl, ByRef realDataSource As IVB6DataSource, dataSource As Object, dataMember As String)
        Dim newSource = TryCast(dataSource, IVB6DataSource)
        If newSource Is realDataSource Then Return
        Dim oldSimple = TryCast(realDataSource, IVB6DataSourceSimple)
        If oldSimple IsNot Nothing Then oldSimple.RemoveBoundControl(ctrl)
        realDataSource = newSource
        Dim newSimple = TryCast(newSource, IVB6DataSourceSimple)
        If newSimple IsNot Nothing Then newSimple.AddBoundControl(ctrl)
        If newSource IsNot Nothing Then newSource.UpdateBoundControl(ctrl)
    End Sub

    ''' <summary>A new DataField: the control shows that field of its data source's current record.</summary>
    Public Shared Sub SetDataField(ctrl As IVB6BoundControl)
        If ctrl.RealDataSource IsNot Nothing Then ctrl.RealDataSource.UpdateBoundControl(ctrl)
    End Sub

    ''' <summary>Applies the DataFormat settings ("Type=..;Format=..") to the control's format and returns them.</summary>
    Public Shared Function SetDataFormatValues(ctrl As IVB6BoundControl, values As String) As String
        values = If(values, "")
        For Each part In values.Split(";"c)
            Dim eq As Integer = part.IndexOf("="c)
            If eq <= 0 Then Continue For
            Dim name As String = part.Substring(0, eq).Trim()
            Dim value As String = part.Substring(eq + 1).Trim()
            If String.Equals(name, "Format", StringComparison.OrdinalIgnoreCase) Then ctrl.DataFormat.Format = value
        Next
        Return values
    End Function

#End Region

#Region "Printing"

    Public Shared Function GetDefaultPrinterName() As String
        Return New Drawing.Printing.PrinterSettings().PrinterName
    End Function

    ''' <summary>The program's VB6 Printer object.</summary>
    Public Shared Function GetClientPrinter() As Object
        Return VisualBasic6_Support.Printer6
    End Function

    ''' <summary>PrintForm: prints the image of a form on the current printer.</summary>
    Public Shared Sub ProcessPrintForm(image As Bitmap)
        Using doc As New Drawing.Printing.PrintDocument()
            doc.PrinterSettings.PrinterName = VisualBasic6_Support.Printer6.DeviceName
            AddHandler doc.PrintPage, Sub(s, e) e.Graphics.DrawImage(image, e.MarginBounds.Location)
            doc.Print()
        End Using
    End Sub

#End Region

End Class
