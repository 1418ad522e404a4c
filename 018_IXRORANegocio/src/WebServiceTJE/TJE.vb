' Defines plain data classes that XmlSerializer maps to and from elements and attributes of the
' XML namespace named in each class's XmlType attribute. Each class keeps one private field per
' public property, and every setter stores the value and then calls that class's own
' RaisePropertyChanged, so listeners hear of each assignment, even one that repeats the current
' value. Objects nest by reference: a tipoDocumento holds tipoAssinatura entries, which hold
' tipoSignatarioSimples entries, and it may hold linked documents of its own type, while the local
' subject and movement classes each point to a parent of their own type. Properties marked
' XmlElement with an Order become child elements in that order, and all others become attributes
' on the owning element.
Imports System.ComponentModel

Namespace IXRORA.Negocio.WebServiceTJE
''' <summary>
''' Subject record whose description, own code and national parent code are written as attributes,
''' plus an optional parent of the same type written as a nested child element, so a chain of
''' parents becomes nested elements that stop where assuntoLocalPai is Nothing.
''' </summary>
<Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")> _
Public Class tipoAssuntoLocal
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Parent link. XmlSerializer keeps no reference tracking, so the chain must end in Nothing,
    ''' because a cycle cannot be written out.
    ''' </summary>
    Private assuntoLocalPaiField As tipoAssuntoLocal

    Private descricaoField As String

    ''' <summary>
    ''' Integer attribute with no Specified companion, so the serializer always writes it, as 0 when
    ''' it was never set.
    ''' </summary>
    Private codigoPaiNacionalField As Integer

    Private codigoAssuntoField As Integer

    ''' <summary>
    ''' Once one element member of a type carries an Order, XmlSerializer requires every element
    ''' member of that type to carry one. Here this is the only element member, since the other
    ''' members are attributes.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
    Public Property assuntoLocalPai() As tipoAssuntoLocal
        Get
            Return Me.assuntoLocalPaiField
        End Get
        Set(ByVal value As tipoAssuntoLocal)
            Me.assuntoLocalPaiField = value
            Me.RaisePropertyChanged("assuntoLocalPai")
        End Set
    End Property

    ''' <summary>
    ''' String attribute. When it is Nothing the serializer leaves the attribute out instead of
    ''' writing an empty one.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property descricao() As String
        Get
            Return Me.descricaoField
        End Get
        Set(ByVal value As String)
            Me.descricaoField = value
            Me.RaisePropertyChanged("descricao")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property codigoPaiNacional() As Integer
        Get
            Return Me.codigoPaiNacionalField
        End Get
        Set(ByVal value As Integer)
            Me.codigoPaiNacionalField = value
            Me.RaisePropertyChanged("codigoPaiNacional")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property codigoAssunto() As Integer
        Get
            Return Me.codigoAssuntoField
        End Get
        Set(ByVal value As Integer)
            Me.codigoAssuntoField = value
            Me.RaisePropertyChanged("codigoAssunto")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Called by every setter after the field is assigned, so a handler that reads the property
    ''' back sees the new value. PropertyChangedEvent is the hidden field Visual Basic creates
    ''' behind the PropertyChanged event, and it stays Nothing until something subscribes.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' Copies the delegate into a local so that an unsubscribe on another thread between the
        ' test and the call cannot leave Nothing to invoke.
        Dim propertyChangedHandler As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChangedHandler) Is Nothing) Then
            propertyChangedHandler(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Process link with only attributes, so it serializes as an empty element that carries
''' numeroProcesso and vinculo.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"), _
  System.SerializableAttribute(), _
  System.Diagnostics.DebuggerStepThroughAttribute(), _
  System.ComponentModel.DesignerCategoryAttribute("code"), _
  System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")> _
Public Class tipoVinculacaoProcessual
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    Private numeroProcessoField As String

    ''' <summary>
    ''' Backs an XmlAttribute property, so modalidadeVinculacaoProcesso must be a type the
    ''' serializer can write as a simple attribute value.
    ''' </summary>
    Private vinculoField As modalidadeVinculacaoProcesso

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property numeroProcesso() As String
        Get
            Return Me.numeroProcessoField
        End Get
        Set(ByVal value As String)
            Me.numeroProcessoField = value
            Me.RaisePropertyChanged("numeroProcesso")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property vinculo() As modalidadeVinculacaoProcesso
        Get
            Return Me.vinculoField
        End Get
        Set(ByVal value As modalidadeVinculacaoProcesso)
            Me.vinculoField = value
            Me.RaisePropertyChanged("vinculo")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChangedHandler As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChangedHandler) Is Nothing) Then
            propertyChangedHandler(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Judging body with four attributes and no child elements.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"), _
  System.SerializableAttribute(), _
  System.Diagnostics.DebuggerStepThroughAttribute(), _
  System.ComponentModel.DesignerCategoryAttribute("code"), _
  System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")> _
Public Class tipoOrgaoJulgador
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Kept as String, so a code such as "0042" round-trips unchanged. The Integer
    ''' codigoMunicipioIBGE would hold the same digits as 42.
    ''' </summary>
    Private codigoOrgaoField As String

    Private nomeOrgaoField As String

    Private instanciaField As tipoOrgaoJulgadorInstancia

    Private codigoMunicipioIBGEField As Integer

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property codigoOrgao() As String
        Get
            Return Me.codigoOrgaoField
        End Get
        Set(ByVal value As String)
            Me.codigoOrgaoField = value
            Me.RaisePropertyChanged("codigoOrgao")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property nomeOrgao() As String
        Get
            Return Me.nomeOrgaoField
        End Get
        Set(ByVal value As String)
            Me.nomeOrgaoField = value
            Me.RaisePropertyChanged("nomeOrgao")
        End Set
    End Property

    ''' <summary>
    ''' Like vinculo, its type must serialize as a simple attribute value.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property instancia() As tipoOrgaoJulgadorInstancia
        Get
            Return Me.instanciaField
        End Get
        Set(ByVal value As tipoOrgaoJulgadorInstancia)
            Me.instanciaField = value
            Me.RaisePropertyChanged("instancia")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property codigoMunicipioIBGE() As Integer
        Get
            Return Me.codigoMunicipioIBGEField
        End Get
        Set(ByVal value As Integer)
            Me.codigoMunicipioIBGEField = value
            Me.RaisePropertyChanged("codigoMunicipioIBGE")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChangedHandler As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChangedHandler) Is Nothing) Then
            propertyChangedHandler(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Document record with content bytes, signatures, extra parameters, one open element and linked
''' documents as child elements in Order 0 to 4, followed by scalar attributes. The two Integer
''' attributes, movimento and nivelSigilo, are paired with Specified flags so that they can be
''' absent.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"), _
  System.SerializableAttribute(), _
  System.Diagnostics.DebuggerStepThroughAttribute(), _
  System.ComponentModel.DesignerCategoryAttribute("code"), _
  System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")> _
Public Class tipoDocumento
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Raw document content. It is null until set and is not copied on get or set, so callers share
    ''' the same array.
    ''' </summary>
    Private conteudoField As Byte()

    Private assinaturaField() As tipoAssinatura

    Private outroParametroField() As tipoParametro

    Private anyField As System.Xml.XmlElement

    Private documentoVinculadoField As tipoDocumento()

    ''' <summary>
    ''' An Integer cannot be Nothing, so the companion flag is what records whether the value is
    ''' present.
    ''' </summary>
    Private movimentoField As Integer
    Private movimentoFieldSpecified As Boolean

    Private nivelSigiloField As Integer
    Private nivelSigiloFieldSpecified As Boolean

    Private hashField As String

    Private tipoDocumentoLocalField As String

    Private descricaoField As String

    Private idDocumentoVinculadoField As String

    Private idDocumentoField As String

    Private tipoDocumento1Field As String

    Private mimetypeField As String

    Private dataHoraField As String

    ''' <summary>
    ''' DataType base64Binary writes the byte array as base64 text inside the element. For example,
    ''' the bytes 01 02 03 become "AQID".
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=0)> _
    Public Property conteudo() As Byte()
        Get
            Return Me.conteudoField
        End Get
        Set(ByVal value As Byte())
            Me.conteudoField = value
            Me.RaisePropertyChanged("conteudo")
        End Set
    End Property

    ''' <summary>
    ''' With an element name on an array, each entry becomes its own assinatura element directly
    ''' under the document, with no wrapping element. A Nothing or empty array writes none.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("assinatura", Order:=1)> _
    Public Property assinatura() As tipoAssinatura()
        Get
            Return Me.assinaturaField
        End Get
        Set(ByVal value() As tipoAssinatura)
            Me.assinaturaField = value
            Me.RaisePropertyChanged("assinatura")
        End Set
    End Property

    ''' <summary>
    ''' Same repeated-element form as assinatura, placed after the signatures because of Order 2.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("outroParametro", Order:=2)> _
    Public Property outroParametro() As tipoParametro()
        Get
            Return Me.outroParametroField
        End Get
        Set(ByVal value() As tipoParametro)
            Me.outroParametroField = value
            Me.RaisePropertyChanged("outroParametro")
        End Set
    End Property

    ''' <summary>
    ''' XmlAnyElement at Order 3 takes an element at this position that no other member matches and
    ''' keeps it as a raw XmlElement. Because the property is a single element rather than an array,
    ''' it holds at most one.
    ''' </summary>
    <System.Xml.Serialization.XmlAnyElementAttribute(Order:=3)> _
    Public Property Any() As System.Xml.XmlElement
        Get
            Return Me.anyField
        End Get
        Set(ByVal value As System.Xml.XmlElement)
            Me.anyField = value
            Me.RaisePropertyChanged("Any")
        End Set
    End Property

    ''' <summary>
    ''' Recursive: each linked document is a full tipoDocumento serialized under the same rules, so
    ''' nesting goes as deep as the data does. The separate idDocumentoVinculado attribute is only a
    ''' String and is not tied to this array by code.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("documentoVinculado", Order:=4)> _
    Public Property documentoVinculado() As tipoDocumento()
        Get
            Return Me.documentoVinculadoField
        End Get
        Set(ByVal value() As tipoDocumento)
            Me.documentoVinculadoField = value
            Me.RaisePropertyChanged("documentoVinculado")
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer writes this attribute only when movimentoSpecified is True, and when reading
    ''' it sets movimentoSpecified to True if the attribute is present. For example, setting
    ''' movimento to 5 while the flag stays False writes no movimento attribute.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property movimento() As Integer
        Get
            Return Me.movimentoField
        End Get
        Set(ByVal value As Integer)
            Me.movimentoField = value
            Me.RaisePropertyChanged("movimento")
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps the flag itself out of the XML. The serializer links it to movimento by the
    ''' member name followed by "Specified".
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property movimentoSpecified() As Boolean
        Get
            Return Me.movimentoFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.movimentoFieldSpecified = value
            Me.RaisePropertyChanged("movimentoSpecified")
        End Set
    End Property

    ''' <summary>
    ''' Paired with nivelSigiloSpecified in the same way. Without the flag, a value of 0 could not
    ''' be told apart from an absent attribute.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property nivelSigilo() As Integer
        Get
            Return Me.nivelSigiloField
        End Get
        Set(ByVal value As Integer)
            Me.nivelSigiloField = value
            Me.RaisePropertyChanged("nivelSigilo")
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property nivelSigiloSpecified() As Boolean
        Get
            Return Me.nivelSigiloFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.nivelSigiloFieldSpecified = value
            Me.RaisePropertyChanged("nivelSigiloSpecified")
        End Set
    End Property

    ''' <summary>
    ''' String attribute written verbatim, with no check against conteudo or any algorithm.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property hash() As String
        Get
            Return Me.hashField
        End Get
        Set(ByVal value As String)
            Me.hashField = value
            Me.RaisePropertyChanged("hash")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property tipoDocumentoLocal() As String
        Get
            Return Me.tipoDocumentoLocalField
        End Get
        Set(ByVal value As String)
            Me.tipoDocumentoLocalField = value
            Me.RaisePropertyChanged("tipoDocumentoLocal")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property descricao() As String
        Get
            Return Me.descricaoField
        End Get
        Set(ByVal value As String)
            Me.descricaoField = value
            Me.RaisePropertyChanged("descricao")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property idDocumentoVinculado() As String
        Get
            Return Me.idDocumentoVinculadoField
        End Get
        Set(ByVal value As String)
            Me.idDocumentoVinculadoField = value
            Me.RaisePropertyChanged("idDocumentoVinculado")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property idDocumento() As String
        Get
            Return Me.idDocumentoField
        End Get
        Set(ByVal value As String)
            Me.idDocumentoField = value
            Me.RaisePropertyChanged("idDocumento")
        End Set
    End Property

    ''' <summary>
    ''' The XML attribute is named "tipoDocumento", the same as the class, while code uses the
    ''' property name tipoDocumento1.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute("tipoDocumento")> _
    Public Property tipoDocumento1() As String
        Get
            Return Me.tipoDocumento1Field
        End Get
        Set(ByVal value As String)
            Me.tipoDocumento1Field = value
            ' The notification carries the property name "tipoDocumento1", not the XML attribute
            ' name, because bindings match on property names.
            Me.RaisePropertyChanged("tipoDocumento1")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property mimetype() As String
        Get
            Return Me.mimetypeField
        End Get
        Set(ByVal value As String)
            Me.mimetypeField = value
            Me.RaisePropertyChanged("mimetype")
        End Set
    End Property

    ''' <summary>
    ''' Held as String, so the serializer does no date parsing or formatting and writes whatever
    ''' text was set.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property dataHora() As String
        Get
            Return Me.dataHoraField
        End Get
        Set(ByVal value As String)
            Me.dataHoraField = value
            Me.RaisePropertyChanged("dataHora")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChangedHandler As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChangedHandler) Is Nothing) Then
            propertyChangedHandler(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' One signature: signer entries as repeated signatarioLogin child elements, with the hash
''' algorithm, certificate encoding, certificate chain, signature value and date as String
''' attributes.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"), _
  System.SerializableAttribute(), _
  System.Diagnostics.DebuggerStepThroughAttribute(), _
  System.ComponentModel.DesignerCategoryAttribute("code"), _
  System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")> _
Public Class tipoAssinatura
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    Private signatarioLoginField() As tipoSignatarioSimples

    Private algoritmoHashField As String

    Private codificacaoCertificadoField As String

    Private cadeiaCertificadoField As String

    ''' <summary>
    ''' String attribute on the signature itself, distinct from tipoDocumento.assinatura, which is
    ''' an array of this class.
    ''' </summary>
    Private assinaturaField As String

    Private dataAssinaturaField As String

    <System.Xml.Serialization.XmlElementAttribute("signatarioLogin", Order:=0)> _
    Public Property signatarioLogin() As tipoSignatarioSimples()
        Get
            Return Me.signatarioLoginField
        End Get
        Set(ByVal value() As tipoSignatarioSimples)
            Me.signatarioLoginField = value
            Me.RaisePropertyChanged("signatarioLogin")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property algoritmoHash() As String
        Get
            Return Me.algoritmoHashField
        End Get
        Set(ByVal value As String)
            ' Value and value name the same parameter because Visual Basic identifiers ignore
            ' case.
            Me.algoritmoHashField = Value
            Me.RaisePropertyChanged("algoritmoHash")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property codificacaoCertificado() As String
        Get
            Return Me.codificacaoCertificadoField
        End Get
        Set(ByVal value As String)
            Me.codificacaoCertificadoField = Value
            Me.RaisePropertyChanged("codificacaoCertificado")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property cadeiaCertificado() As String
        Get
            Return Me.cadeiaCertificadoField
        End Get
        Set(ByVal value As String)
            Me.cadeiaCertificadoField = Value
            Me.RaisePropertyChanged("cadeiaCertificado")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property assinatura() As String
        Get
            Return Me.assinaturaField
        End Get
        Set(ByVal value As String)
            Me.assinaturaField = Value
            Me.RaisePropertyChanged("assinatura")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property dataAssinatura() As String
        Get
            Return Me.dataAssinaturaField
        End Get
        Set(ByVal value As String)
            Me.dataAssinaturaField = Value
            Me.RaisePropertyChanged("dataAssinatura")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChangedHandler As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChangedHandler) Is Nothing) Then
            propertyChangedHandler(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Signer entry with only two String attributes, serialized as an empty element.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"), _
  System.SerializableAttribute(), _
  System.Diagnostics.DebuggerStepThroughAttribute(), _
  System.ComponentModel.DesignerCategoryAttribute("code"), _
  System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")> _
Public Class tipoSignatarioSimples
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    Private identificadorField As String

    Private dataHoraField As String

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property identificador() As String
        Get
            Return Me.identificadorField
        End Get
        Set(ByVal value As String)
            Me.identificadorField = value
            Me.RaisePropertyChanged("identificador")
        End Set
    End Property

    ''' <summary>
    ''' Holds any text. Nothing links it to tipoAssinatura.dataAssinatura.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property dataHora() As String
        Get
            Return Me.dataHoraField
        End Get
        Set(ByVal value As String)
            Me.dataHoraField = Value
            Me.RaisePropertyChanged("dataHora")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChangedHandler As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChangedHandler) Is Nothing) Then
            propertyChangedHandler(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' National movement with a code attribute and any number of complemento text elements.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"), _
  System.SerializableAttribute(), _
  System.Diagnostics.DebuggerStepThroughAttribute(), _
  System.ComponentModel.DesignerCategoryAttribute("code"), _
  System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")> _
Public Class tipoMovimentoNacional
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    Private complementoField() As String

    Private codigoNacionalField As Integer

    ''' <summary>
    ''' Each string in the array becomes a separate complemento element, in array order. A Nothing
    ''' entry inside the array is left out of the output.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("complemento", Order:=0)> _
    Public Property complemento() As String()
        Get
            Return Me.complementoField
        End Get
        Set(ByVal value() As String)
            Me.complementoField = Value
            Me.RaisePropertyChanged("complemento")
        End Set
    End Property

    ''' <summary>
    ''' Like the other Integer attributes without a Specified flag, this one is always written, as 0
    ''' when unset.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property codigoNacional() As Integer
        Get
            Return Me.codigoNacionalField
        End Get
        Set(ByVal value As Integer)
            Me.codigoNacionalField = Value
            Me.RaisePropertyChanged("codigoNacional")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChangedHandler As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChangedHandler) Is Nothing) Then
            propertyChangedHandler(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Mirrors tipoAssuntoLocal for movements: a parent chain through movimentoLocalPai, with the
''' description and codes as attributes.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")> _
Public Class tipoMovimentoLocal
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' For a chain A to B to Nothing, A's element holds one movimentoLocalPai child for B, and B's
    ''' element has no child. The same rule as for assuntoLocalPai applies, so a cycle cannot be
    ''' serialized.
    ''' </summary>
    Private movimentoLocalPaiField As tipoMovimentoLocal

    Private descricaoField As String

    Private codigoPaiNacionalField As Integer

    Private codigoMovimentoField As Integer

    <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
    Public Property movimentoLocalPai() As tipoMovimentoLocal
        Get
            Return Me.movimentoLocalPaiField
        End Get
        Set(ByVal value As tipoMovimentoLocal)
            Me.movimentoLocalPaiField = Value
            Me.RaisePropertyChanged("movimentoLocalPai")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property descricao() As String
        Get
            Return Me.descricaoField
        End Get
        Set(ByVal value As String)
            Me.descricaoField = Value
            Me.RaisePropertyChanged("descricao")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property codigoPaiNacional() As Integer
        Get
            Return Me.codigoPaiNacionalField
        End Get
        Set(ByVal value As Integer)
            Me.codigoPaiNacionalField = Value
            Me.RaisePropertyChanged("codigoPaiNacional")
        End Set
    End Property

    ''' <summary>
    ''' This record's own code. codigoPaiNacional is a separate Integer, and nothing in this class
    ''' checks it against the parent object's codes.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property codigoMovimento() As Integer
        Get
            Return Me.codigoMovimentoField
        End Get
        Set(ByVal value As Integer)
            Me.codigoMovimentoField = Value
            Me.RaisePropertyChanged("codigoMovimento")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Protected, so a derived class can raise notifications for its own properties. The sender
    ''' passed to handlers is always this instance.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChangedHandler As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChangedHandler) Is Nothing) Then
            propertyChangedHandler(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

End Namespace
