' Keeps one process-wide list of loaded VB6Form instances and exposes it as an enumerable,
' indexable collection, optionally narrowed to one client assembly. Add resolves a form type by
' name through reflection, creates it and calls PerformLoad. Loaded forms enter and leave the
' shared list through AddLoadedForm and RemoveLoadedForm, which notify the registered change
' handlers. Count, Item and enumeration each rebuild a merged snapshot, optionally appending other
' open WinForms forms except the hidden startup form.
Option Strict On
Option Explicit On

Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Collections.Specialized
<VB6Object("VB.Forms", DefaultMember:="Item")> Public Class VB6Forms
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Shared by every VB6Forms instance; per-instance filtering happens only when the merged
    ''' snapshot is built.
    ''' </summary>
    Private Shared ReadOnly s_loadedForms As New List(Of Form)

    Friend Sub New()
    End Sub

    Public Sub New(clientAssembly As Assembly)
        _clientAssembly = clientAssembly
    End Sub

    ''' <summary>
    ''' A non-Nothing type sets both the namespace used to qualify short names in Add and the
    ''' assembly used to filter the collection.
    ''' </summary>
    Public Sub New(clientType As Type)
        _clientType = clientType
        If _clientType IsNot Nothing Then
            _clientAssembly = _clientType.Assembly
        End If
    End Sub

    Function Add(name As String) As VB6Form

        Dim formObj As Object
        ' A dot or comma marks a qualified name. Dotted names are first looked up
        ' case-insensitively in the client or calling assembly. Names with a comma skip that
        ' lookup and go straight to Type.GetType, which throws if nothing matches.
        If (name.IndexOf("."c) >= 0) OrElse (name.IndexOf(","c) >= 0) Then
            Dim formType As Type = Nothing
            If name.IndexOf(","c) < 0 Then
                formType = If(_clientAssembly, Assembly.GetCallingAssembly).GetType(name, throwOnError:=False, ignoreCase:=True)
            End If
            If formType Is Nothing Then
                formType = Type.GetType(name, throwOnError:=True, ignoreCase:=True)
            End If
            formObj = Activator.CreateInstance(formType)
        Else
            Dim clientAssembly As Assembly
            ' Short names get a prefix, the client type's namespace or else the calling assembly's
            ' simple name, so "Form1" in assembly MyApp becomes "MyApp.Form1"; CreateInstance
            ' returns Nothing when no type matches.
            If _clientType IsNot Nothing Then
                clientAssembly = _clientAssembly
                name = _clientType.Namespace & "." & name
            Else
                clientAssembly = Assembly.GetCallingAssembly
                name = clientAssembly.GetName.Name & "." & name
            End If

            formObj = clientAssembly.CreateInstance(name, ignoreCase:=True)

            'This Add simply added a member of the form.  It has not yet
            ' been through the VB6 initialization of: Show, Load, perform startup form, etc, ...
        End If

        ' Any object that is not a VB6Form, including Nothing, makes Add return Nothing without
        ' loading anything.
        Dim newForm = TryCast(formObj, VB6Form)
        If newForm IsNot Nothing Then
            newForm.PerformLoad()
        End If
        Return newForm
    End Function

    Friend Shared Sub AddLoadedForm(form As VB6Form)
        ' Duplicates are ignored, so handlers see one Add notification per form.
        If s_loadedForms.Contains(form) = False Then

            s_loadedForms.Add(form)
            NotifyCollectionChanged(NotifyCollectionChangedAction.Add, form)
        End If
    End Sub

    Public Shared Sub AddCollectionChangedHandler(handler As NotifyCollectionChangedEventHandler)
        ' The list is created on first registration; a handler added twice is invoked twice.
        If s_collectionChangedHandlers Is Nothing Then
            s_collectionChangedHandlers = New List(Of NotifyCollectionChangedEventHandler)
        End If
        s_collectionChangedHandlers.Add(handler)
    End Sub

    Private ReadOnly _clientAssembly As Assembly
    Private ReadOnly _clientType As Type

    Public ReadOnly Property Count As Integer
        Get
            Return GetMergedCollections.Count
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return GetMergedCollections.GetEnumerator
    End Function

    ''' <summary>
    ''' Returns a new list on every call, loaded forms first in the order they were added, then any
    ''' extra open forms. Successive Count, Item and enumeration calls can therefore differ if forms
    ''' load or close in between.
    ''' </summary>
    Private Function GetMergedCollections() As List(Of Form)
        Dim v6formCollection As New List(Of Form)
        If _clientAssembly IsNot Nothing Then
            For Each form In s_loadedForms
                ' Compares assembly references, so forms defined in other assemblies are left out.
                If form.GetType.Assembly Is _clientAssembly Then
                    v6formCollection.Add(form)
                End If
            Next
        Else
            v6formCollection.AddRange(s_loadedForms)
        End If
        If IncludeNetForms Then
            'Fill in with any missing forms not handled by the VB6Properties (such as forms created with the .NET "new" command
            For Each form As Form In Application.OpenForms
                If (v6formCollection.Contains(form) = False) AndAlso (TypeOf form Is VB6HiddenStartupForm = False) Then
                    v6formCollection.Add(form)
                End If
            Next
        End If
        Return v6formCollection
    End Function

    ''' <summary>
    ''' Ignores both the assembly filter and IncludeNetForms, and returns True as soon as it finds
    ''' any form other than the excluded one.
    ''' </summary>
    Friend Function HasOpenForms(Optional dontCountThisform As Form = Nothing) As Boolean
        For Each form In s_loadedForms
            If form IsNot dontCountThisform Then
                Return True
            End If
        Next
        For Each form As Form In Application.OpenForms
            If (form IsNot dontCountThisform) AndAlso (TypeOf form Is VB6HiddenStartupForm = False) Then
                Return True
            End If
        Next
        Return False
    End Function

    Friend Shared Sub RemoveLoadedForm(form As VB6Form)
        If s_loadedForms.Contains(form) Then
            s_loadedForms.Remove(form)
            NotifyCollectionChanged(NotifyCollectionChangedAction.Remove, form)
        End If
    End Sub

    Private Shared s_collectionChangedHandlers As List(Of NotifyCollectionChangedEventHandler)

    Private Shared Sub NotifyCollectionChanged(action As NotifyCollectionChangedAction, form As VB6Form)
        If s_collectionChangedHandlers IsNot Nothing Then
            Dim eventArgs = New NotifyCollectionChangedEventArgs(action, form)
            For Each handler In s_collectionChangedHandlers
                ' Handlers receive the shared list itself as sender and run in registration order;
                ' they must not register or remove handlers, since changing the list during the
                ' For Each throws.
                handler(s_loadedForms, eventArgs)
            Next
        End If
    End Sub

    Public Shared Shadows Widening Operator CType(ByVal obj As VB6Forms) As VB6Variant
        Return VB6Variant.ConvertFromType(Of VB6Forms)(obj)
    End Operator

    Public Shared Shadows Widening Operator CType(ByVal var As VB6Variant) As VB6Forms
        Return VB6Variant.ConvertToType(Of VB6Forms)(var)
    End Operator

    Public Shared Sub RemoveCollectionChangedHandler(handler As NotifyCollectionChangedEventHandler)
        If s_collectionChangedHandlers IsNot Nothing Then
            s_collectionChangedHandlers.Remove(handler)
        End If
    End Sub

    Public Property IncludeNetForms As Boolean
        Get
            Return _IncludeNetForms
        End Get
        Set(value As Boolean)
            _IncludeNetForms = value
        End Set
    End Property
    Dim _IncludeNetForms As Boolean

    ''' <summary>
    ''' The index is zero-based into a fresh snapshot, and the List throws
    ''' ArgumentOutOfRangeException for indexes outside it.
    ''' </summary>
    Default Public ReadOnly Property Item(index As Integer) As Object
        Get
            Return GetMergedCollections.Item(index)
        End Get
    End Property
End Class
