Option Strict On
Option Explicit On

Imports System.Xml.Serialization

Namespace IXRORA.Negocio.WebServiceTJE
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/tipos-servico-intercomunicacao-2.2.2")>  _
    Public Class tipoConfirmarRecebimento
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idRecebedorField As String
        
        Private senhaRecebedorField As String
        
        Private protocoloField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property idRecebedor() As String
            Get
                Return Me.idRecebedorField
            End Get
            Set
                Me.idRecebedorField = value
                Me.RaisePropertyChanged("idRecebedor")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property senhaRecebedor() As String
            Get
                Return Me.senhaRecebedorField
            End Get
            Set
                Me.senhaRecebedorField = value
                Me.RaisePropertyChanged("senhaRecebedor")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property protocolo() As String
            Get
                Return Me.protocoloField
            End Get
            Set
                Me.protocoloField = value
                Me.RaisePropertyChanged("protocolo")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
