' Gives the program one shared entry point to an Excecao, a FabricaCampo, a UtilitarioInfra and an
' AmbienteDados. GlobalInfra creates each helper as a field when the object is built and hands it
' out through read-only properties, and Instancia returns the same GlobalInfra on every call.
' Mirror_GlobalInfra.GlobalInfra repeats those four members with VB6 attributes that tie each one
' to its path under GlobalInfra.Instancia.
Imports Microsoft.VisualBasic
Imports System
Imports VBLibrary
Namespace JalbeniaInfra
Public Class GlobalInfra
    ''' <summary>
    ''' The shared field is set once when the type initializes, so every reader of Instancia sees
    ''' the same object and the same helpers.
    ''' </summary>
    Private Shared _Instancia As GlobalInfra = New GlobalInfra
    Public Shared ReadOnly Property Instancia As GlobalInfra
        Get
            Return _Instancia
        End Get
    End Property

    ''' <summary>
    ''' Each helper is built once per GlobalInfra object and the same object is returned on every
    ''' read, so state kept in one helper is seen by all callers of Instancia.
    ''' </summary>
    Private _Excecao As New Excecao
    Public ReadOnly Property Excecao As Excecao
        Get
            Return _Excecao
        End Get
    End Property

    Private _FabricaCampo As New FabricaCampo
    Public ReadOnly Property FabricaCampo() As JalbeniaInfra.FabricaCampo
        Get
            Return _FabricaCampo
        End Get
    End Property

    Private _UtilitarioInfra As New UtilitarioInfra
    Public ReadOnly Property UtilitarioInfra() As UtilitarioInfra
        Get
            Return _UtilitarioInfra
        End Get
    End Property

    Private _AmbienteDados As New AmbienteDados
    Public ReadOnly Property AmbienteDados() As AmbienteDados
        Get
            Return _AmbienteDados
        End Get
    End Property
End Class

Friend Class Mirror_GlobalInfra

    <Microsoft.VisualBasic.CompilerServices.StandardModule>
    <System.Runtime.InteropServices.ProgId("JalbeniaInfra.GlobalInfra")>
    <VB6Annotation(GlobalClass:=True)>
    <VB6Object("JalbeniaInfra.GlobalInfra")>
    Public Class GlobalInfra
        Private _Excecao As Excecao
        Private _FabricaCampo As FabricaCampo
        Private _UtilitarioInfra As UtilitarioInfra
        Private _AmbienteDados As AmbienteDados

        <VB6Translate("JalbeniaInfra.GlobalInfra.Instancia.Excecao", CType(0, VB6WarningID))>
        Public ReadOnly Property Excecao As Excecao
            Get
                Return _Excecao
            End Get
        End Property

        <VB6Translate("JalbeniaInfra.GlobalInfra.Instancia.FabricaCampo", CType(0, VB6WarningID))>
        Public ReadOnly Property FabricaCampo As JalbeniaInfra.FabricaCampo
            Get
                Return _FabricaCampo
            End Get
        End Property

        <VB6Translate("JalbeniaInfra.GlobalInfra.Instancia.UtilitarioInfra", CType(0, VB6WarningID))>
        Public ReadOnly Property UtilitarioInfra As UtilitarioInfra
            Get
                Return _UtilitarioInfra
            End Get
        End Property

        <VB6Translate("JalbeniaInfra.GlobalInfra.Instancia.AmbienteDados", CType(0, VB6WarningID))>
        Public ReadOnly Property AmbienteDados As AmbienteDados
            Get
                Return _AmbienteDados
            End Get
        End Property
    End Class
End Class
End Namespace
