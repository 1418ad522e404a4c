' Defines the XML data shapes for a legal-process party and the records beneath it: the party's
' person or public-interest value, its representatives, related parties, identity documents,
' addresses, personal relationships and subject entries. XmlSerializer reads and writes these
' objects only through their public properties. The serialization attributes decide whether each
' value becomes an element or an attribute, the order of elements, and which optional values are
' written. Each optional value-type attribute has a Boolean companion ending in Specified, and
' callers must set both. Every setter stores its value and then raises PropertyChanged with the
' property's name, so bound views follow each change.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace IXRORA.Negocio.WebServiceTJE

    ''' <summary>
    ''' The party node. It is written as one Item choice, then the representatives, then nested
    ''' parties, in that order, with three optional attributes that each depend on a Specified flag.
    ''' XmlTypeAttribute puts every class here in the same XML namespace, so the child elements are
    ''' qualified by it on both read and write.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")>  _
    Public Class tipoParte
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Holds either a String or a tipoPessoa. The runtime type of the value, not a separate
        ''' flag, selects the XML element.
        ''' </summary>
        Private itemField As Object

        ''' <summary>
        ''' Repeated representative entries. Nothing is written when this is Nothing.
        ''' </summary>
        Private advogadoField() As tipoRepresentanteProcessual

        ''' <summary>
        ''' Nested parties of the same type, so a party tree can be any depth.
        ''' </summary>
        Private pessoaProcessualRelacionadaField() As tipoParte

        ''' <summary>
        ''' Starts at the enum's zero member until it is set or read from XML.
        ''' </summary>
        Private relacionamentoProcessualField As modalidadeRelacionamentoProcessual

        ''' <summary>
        ''' Companion flag for relacionamentoProcessualField. It is False by default, so the
        ''' attribute is left out until a caller sets it.
        ''' </summary>
        Private relacionamentoProcessualFieldSpecified As Boolean

        Private intimacaoPendenteField As Integer

        Private intimacaoPendenteFieldSpecified As Boolean

        Private assistenciaJudiciariaField As Boolean

        Private assistenciaJudiciariaFieldSpecified As Boolean

        ''' <summary>
        ''' XmlSerializer chooses the element name from the value's runtime type: a String is
        ''' written as interessePublico and a tipoPessoa as pessoa. On reading, the element name
        ''' decides which type is stored. Both share Order 0 because they fill the same slot. A
        ''' value of any other type makes serialization throw InvalidOperationException. Nothing
        ''' writes neither element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("interessePublico", GetType(String), Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute("pessoa", GetType(tipoPessoa), Order:=0)>  _
        Public Property Item() As Object
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
                Me.RaisePropertyChanged("Item")
            End Set
        End Property

        ''' <summary>
        ''' Written as repeated advogado elements with no wrapper element, after the Item. On
        ''' reading, the serializer collects every advogado element into a new array. Changing an
        ''' entry inside the array raises no PropertyChanged; only assigning a whole array does.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("advogado", Order:=1)>  _
        Public Property advogado() As tipoRepresentanteProcessual()
            Get
                Return Me.advogadoField
            End Get
            Set
                Me.advogadoField = value
                Me.RaisePropertyChanged("advogado")
            End Set
        End Property

        ''' <summary>
        ''' Recursive reference to tipoParte. The object graph must form a tree: if a party appears
        ''' among its own descendants, XmlSerializer detects the circular reference and throws
        ''' instead of writing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("pessoaProcessualRelacionada", Order:=2)>  _
        Public Property pessoaProcessualRelacionada() As tipoParte()
            Get
                Return Me.pessoaProcessualRelacionadaField
            End Get
            Set
                Me.pessoaProcessualRelacionadaField = value
                Me.RaisePropertyChanged("pessoaProcessualRelacionada")
            End Set
        End Property

        ''' <summary>
        ''' Written only while relacionamentoProcessualSpecified is True. Setting this property does
        ''' not set the flag, so assigning a value alone still leaves the attribute out of the
        ''' output.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property relacionamentoProcessual() As modalidadeRelacionamentoProcessual
            Get
                Return Me.relacionamentoProcessualField
            End Get
            Set
                Me.relacionamentoProcessualField = value
                Me.RaisePropertyChanged("relacionamentoProcessual")
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps the flag out of the XML. The serializer checks it before writing the
        ''' matching attribute, and sets it True when it finds that attribute during reading.
        ''' Setting it True without assigning a value writes the enum's zero member.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property relacionamentoProcessualSpecified() As Boolean
            Get
                Return Me.relacionamentoProcessualFieldSpecified
            End Get
            Set
                Me.relacionamentoProcessualFieldSpecified = value
                Me.RaisePropertyChanged("relacionamentoProcessualSpecified")
            End Set
        End Property

        ''' <summary>
        ''' Integer attribute that is optional through intimacaoPendenteSpecified. Example: set this
        ''' to 3 and the flag to True, and the output carries intimacaoPendente="3". Leave the flag
        ''' False, and nothing is written even though the property holds 3.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property intimacaoPendente() As Integer
            Get
                Return Me.intimacaoPendenteField
            End Get
            Set
                Me.intimacaoPendenteField = value
                Me.RaisePropertyChanged("intimacaoPendente")
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property intimacaoPendenteSpecified() As Boolean
            Get
                Return Me.intimacaoPendenteFieldSpecified
            End Get
            Set
                Me.intimacaoPendenteFieldSpecified = value
                Me.RaisePropertyChanged("intimacaoPendenteSpecified")
            End Set
        End Property

        ''' <summary>
        ''' A Boolean's default False would be indistinguishable from "not given". The Specified
        ''' flag separates the two: with value False and flag True the output is
        ''' assistenciaJudiciaria="false", and with flag False the attribute is absent.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property assistenciaJudiciaria() As Boolean
            Get
                Return Me.assistenciaJudiciariaField
            End Get
            Set
                Me.assistenciaJudiciariaField = value
                Me.RaisePropertyChanged("assistenciaJudiciaria")
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property assistenciaJudiciariaSpecified() As Boolean
            Get
                Return Me.assistenciaJudiciariaFieldSpecified
            End Get
            Set
                Me.assistenciaJudiciariaFieldSpecified = value
                Me.RaisePropertyChanged("assistenciaJudiciariaSpecified")
            End Set
        End Property

        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so the setters cost little when
        ''' nothing subscribes.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Every setter calls this after storing its value, even when the new value equals the old
        ''' one, so subscribers may see repeated notifications. The name strings are literals and
        ''' must match the property names exactly; renaming a property without updating its literal
        ''' breaks bindings that listen for it.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' A person record. Element children come first in Order 0 to 4 (alternative names, documents,
    ''' addresses, relationships, linked person). The remaining scalar data is written as
    ''' attributes, whose relative order carries no meaning.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")>  _
    Public Class tipoPessoa
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Each entry becomes its own outroNome element.
        ''' </summary>
        Private outroNomeField() As String

        Private documentoField() As tipoDocumentoIdentificacao

        Private enderecoField() As tipoEndereco

        Private pessoaRelacionadaField() As tipoRelacionamentoPessoal

        ''' <summary>
        ''' A single nested person, which makes tipoPessoa recursive through this field and through
        ''' pessoaRelacionada.
        ''' </summary>
        Private pessoaVinculadaField As tipoPessoa

        ''' <summary>
        ''' The property is named tipoPessoa1, but the XML attribute it maps to is tipoPessoa.
        ''' </summary>
        Private tipoPessoa1Field As tipoQualificacaoPessoa

        Private numeroDocumentoPrincipalField As String

        Private cidadeNaturalField As String

        ''' <summary>
        ''' This initializer works together with the DefaultValue on nacionalidade below. Both must
        ''' stay equal for a value to survive a write followed by a read.
        ''' </summary>
        Private nacionalidadeField As String = "BR"

        Private estadoNaturalField As String

        ''' <summary>
        ''' Dates are kept as plain strings. Nothing here parses or checks them, so whatever text is
        ''' stored is written unchanged.
        ''' </summary>
        Private dataObitoField As String

        ''' <summary>
        ''' An enum attribute with no Specified companion, so it is always written, as the zero
        ''' member if it was never set.
        ''' </summary>
        Private sexoField As modalidadeGeneroPessoa

        Private nomeField As String

        Private nomeGenitorField As String

        Private dataNascimentoField As String

        Private nomeGenitoraField As String

        <System.Xml.Serialization.XmlElementAttribute("outroNome", Order:=0)>  _
        Public Property outroNome() As String()
            Get
                Return Me.outroNomeField
            End Get
            Set
                Me.outroNomeField = value
                Me.RaisePropertyChanged("outroNome")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("documento", Order:=1)>  _
        Public Property documento() As tipoDocumentoIdentificacao()
            Get
                Return Me.documentoField
            End Get
            Set
                Me.documentoField = value
                Me.RaisePropertyChanged("documento")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("endereco", Order:=2)>  _
        Public Property endereco() As tipoEndereco()
            Get
                Return Me.enderecoField
            End Get
            Set
                Me.enderecoField = value
                Me.RaisePropertyChanged("endereco")
            End Set
        End Property

        ''' <summary>
        ''' IsNullable makes the serializer write a Nothing entry in this array as an element marked
        ''' xsi:nil="true" rather than skipping it, so the entry count is preserved. On reading,
        ''' such an element comes back as a Nothing entry.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("pessoaRelacionada", IsNullable:=true, Order:=3)>  _
        Public Property pessoaRelacionada() As tipoRelacionamentoPessoal()
            Get
                Return Me.pessoaRelacionadaField
            End Get
            Set
                Me.pessoaRelacionadaField = value
                Me.RaisePropertyChanged("pessoaRelacionada")
            End Set
        End Property

        ''' <summary>
        ''' Written as one pessoaVinculada element when set and omitted when Nothing. It is subject
        ''' to the same no-cycle rule as the nested parties.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property pessoaVinculada() As tipoPessoa
            Get
                Return Me.pessoaVinculadaField
            End Get
            Set
                Me.pessoaVinculadaField = value
                Me.RaisePropertyChanged("pessoaVinculada")
            End Set
        End Property

        ''' <summary>
        ''' There is no Specified flag, so this attribute is always emitted, as the enum's zero
        ''' member when it was never assigned.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute("tipoPessoa")>  _
        Public Property tipoPessoa1() As tipoQualificacaoPessoa
            Get
                Return Me.tipoPessoa1Field
            End Get
            Set
                Me.tipoPessoa1Field = value
                Me.RaisePropertyChanged("tipoPessoa1")
            End Set
        End Property

        ''' <summary>
        ''' String attributes such as this one are omitted when Nothing. An empty string is still
        ''' written as an empty attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property numeroDocumentoPrincipal() As String
            Get
                Return Me.numeroDocumentoPrincipalField
            End Get
            Set
                Me.numeroDocumentoPrincipalField = value
                Me.RaisePropertyChanged("numeroDocumentoPrincipal")
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property cidadeNatural() As String
            Get
                Return Me.cidadeNaturalField
            End Get
            Set
                Me.cidadeNaturalField = value
                Me.RaisePropertyChanged("cidadeNatural")
            End Set
        End Property

        ''' <summary>
        ''' The serializer omits this attribute whenever its value equals "BR". When reading a
        ''' document that lacks it, the field keeps its initializer value, "BR". If the initializer
        ''' were removed, a person set to "BR" would be written without the attribute and read back
        ''' as Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute("BR")>  _
        Public Property nacionalidade() As String
            Get
                Return Me.nacionalidadeField
            End Get
            Set
                Me.nacionalidadeField = value
                Me.RaisePropertyChanged("nacionalidade")
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property estadoNatural() As String
            Get
                Return Me.estadoNaturalField
            End Get
            Set
                Me.estadoNaturalField = value
                Me.RaisePropertyChanged("estadoNatural")
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property dataObito() As String
            Get
                Return Me.dataObitoField
            End Get
            Set
                Me.dataObitoField = value
                Me.RaisePropertyChanged("dataObito")
            End Set
        End Property

        ''' <summary>
        ''' Always written, because there is no Specified companion.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property sexo() As modalidadeGeneroPessoa
            Get
                Return Me.sexoField
            End Get
            Set
                Me.sexoField = value
                Me.RaisePropertyChanged("sexo")
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nome() As String
            Get
                Return Me.nomeField
            End Get
            Set
                Me.nomeField = value
                Me.RaisePropertyChanged("nome")
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nomeGenitor() As String
            Get
                Return Me.nomeGenitorField
            End Get
            Set
                Me.nomeGenitorField = value
                Me.RaisePropertyChanged("nomeGenitor")
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property dataNascimento() As String
            Get
                Return Me.dataNascimentoField
            End Get
            Set
                Me.dataNascimentoField = value
                Me.RaisePropertyChanged("dataNascimento")
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nomeGenitora() As String
            Get
                Return Me.nomeGenitoraField
            End Get
            Set
                Me.nomeGenitoraField = value
                Me.RaisePropertyChanged("nomeGenitora")
            End Set
        End Property

        ''' <summary>
        ''' Raised by RaisePropertyChanged below for every property set.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Raises the event with the given name. Subclasses can call it because it is Protected.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' An identity document made only of attributes. It has no child elements, so it serializes as
    ''' a single empty-content element.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")>  _
    Public Class tipoDocumentoIdentificacao
        Implements System.ComponentModel.INotifyPropertyChanged

        Private codigoDocumentoField As String

        Private emissorDocumentoField As String

        Private tipoDocumentoField As modalidadeDocumentoIdentificador

        Private nomeField As String

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property codigoDocumento() As String
            Get
                Return Me.codigoDocumentoField
            End Get
            Set
                Me.codigoDocumentoField = value
                Me.RaisePropertyChanged("codigoDocumento")
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property emissorDocumento() As String
            Get
                Return Me.emissorDocumentoField
            End Get
            Set
                Me.emissorDocumentoField = value
                Me.RaisePropertyChanged("emissorDocumento")
            End Set
        End Property

        ''' <summary>
        ''' Always written, as the enum's zero member when unset, because there is no Specified
        ''' flag.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property tipoDocumento() As modalidadeDocumentoIdentificador
            Get
                Return Me.tipoDocumentoField
            End Get
            Set
                Me.tipoDocumentoField = value
                Me.RaisePropertyChanged("tipoDocumento")
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nome() As String
            Get
                Return Me.nomeField
            End Get
            Set
                Me.nomeField = value
                Me.RaisePropertyChanged("nome")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' An address. Seven string child elements are written in the fixed order 0 to 6, and cep is
    ''' written as an attribute. Any element whose string is Nothing is skipped.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")>  _
    Public Class tipoEndereco
        Implements System.ComponentModel.INotifyPropertyChanged

        Private logradouroField As String

        Private numeroField As String

        Private complementoField As String

        Private bairroField As String

        Private cidadeField As String

        Private estadoField As String

        Private paisField As String

        Private cepField As String

        ''' <summary>
        ''' The Order values fix this sequence: logradouro, numero, complemento, bairro, cidade,
        ''' estado, pais. Changing them changes the element order in the output.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property logradouro() As String
            Get
                Return Me.logradouroField
            End Get
            Set
                Me.logradouroField = value
                Me.RaisePropertyChanged("logradouro")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property numero() As String
            Get
                Return Me.numeroField
            End Get
            Set
                Me.numeroField = value
                Me.RaisePropertyChanged("numero")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property complemento() As String
            Get
                Return Me.complementoField
            End Get
            Set
                Me.complementoField = value
                Me.RaisePropertyChanged("complemento")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property bairro() As String
            Get
                Return Me.bairroField
            End Get
            Set
                Me.bairroField = value
                Me.RaisePropertyChanged("bairro")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property cidade() As String
            Get
                Return Me.cidadeField
            End Get
            Set
                Me.cidadeField = value
                Me.RaisePropertyChanged("cidade")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property estado() As String
            Get
                Return Me.estadoField
            End Get
            Set
                Me.estadoField = value
                Me.RaisePropertyChanged("estado")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property pais() As String
            Get
                Return Me.paisField
            End Get
            Set
                Me.paisField = value
                Me.RaisePropertyChanged("pais")
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other address fields, cep is written as an attribute on the address element,
        ''' not as a child element.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property cep() As String
            Get
                Return Me.cepField
            End Get
            Set
                Me.cepField = value
                Me.RaisePropertyChanged("cep")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Links a person to another tipoPessoa, with an optional attribute for the kind of
    ''' relationship.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")>  _
    Public Class tipoRelacionamentoPessoal
        Implements System.ComponentModel.INotifyPropertyChanged

        Private pessoaField As tipoPessoa

        Private modalidadeRelacionamentoField As modalidadesRelacionamentoPessoal

        Private modalidadeRelacionamentoFieldSpecified As Boolean

        ''' <summary>
        ''' The related person is written as a pessoa child element and omitted when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property pessoa() As tipoPessoa
            Get
                Return Me.pessoaField
            End Get
            Set
                Me.pessoaField = value
                Me.RaisePropertyChanged("pessoa")
            End Set
        End Property

        ''' <summary>
        ''' Written only when modalidadeRelacionamentoSpecified is True. Assigning a value does not
        ''' set that flag.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property modalidadeRelacionamento() As modalidadesRelacionamentoPessoal
            Get
                Return Me.modalidadeRelacionamentoField
            End Get
            Set
                Me.modalidadeRelacionamentoField = value
                Me.RaisePropertyChanged("modalidadeRelacionamento")
            End Set
        End Property

        ''' <summary>
        ''' Kept out of the XML. The serializer sets it True when reading finds the
        ''' modalidadeRelacionamento attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property modalidadeRelacionamentoSpecified() As Boolean
            Get
                Return Me.modalidadeRelacionamentoFieldSpecified
            End Get
            Set
                Me.modalidadeRelacionamentoFieldSpecified = value
                Me.RaisePropertyChanged("modalidadeRelacionamentoSpecified")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' A representative. It holds repeated endereco elements and several attributes, two of which,
    ''' intimacao and tipoRepresentante, are value types with no Specified flag.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")>  _
    Public Class tipoRepresentanteProcessual
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Uses the same tipoEndereco type as tipoPessoa, so both share one address shape.
        ''' </summary>
        Private enderecoField() As tipoEndereco

        Private intimacaoField As Boolean

        Private tipoRepresentanteField As modalidadeRepresentanteProcessual

        Private numeroDocumentoPrincipalField As String

        Private nomeField As String

        Private inscricaoField As String

        <System.Xml.Serialization.XmlElementAttribute("endereco", Order:=0)>  _
        Public Property endereco() As tipoEndereco()
            Get
                Return Me.enderecoField
            End Get
            Set
                Me.enderecoField = value
                Me.RaisePropertyChanged("endereco")
            End Set
        End Property

        ''' <summary>
        ''' A Boolean with neither a Specified flag nor a DefaultValue, so it is always written, and
        ''' as "false" when never set.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property intimacao() As Boolean
            Get
                Return Me.intimacaoField
            End Get
            Set
                Me.intimacaoField = value
                Me.RaisePropertyChanged("intimacao")
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property tipoRepresentante() As modalidadeRepresentanteProcessual
            Get
                Return Me.tipoRepresentanteField
            End Get
            Set
                Me.tipoRepresentanteField = value
                Me.RaisePropertyChanged("tipoRepresentante")
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property numeroDocumentoPrincipal() As String
            Get
                Return Me.numeroDocumentoPrincipalField
            End Get
            Set
                Me.numeroDocumentoPrincipalField = value
                Me.RaisePropertyChanged("numeroDocumentoPrincipal")
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nome() As String
            Get
                Return Me.nomeField
            End Get
            Set
                Me.nomeField = value
                Me.RaisePropertyChanged("nome")
            End Set
        End Property

        ''' <summary>
        ''' Written as a plain string attribute; nothing here checks its format.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property inscricao() As String
            Get
                Return Me.inscricaoField
            End Get
            Set
                Me.inscricaoField = value
                Me.RaisePropertyChanged("inscricao")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' A subject entry. It holds exactly one choice between a local subject and a numeric national
    ''' code, plus an optional principal marker.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")>  _
    Public Class tipoAssuntoProcessual
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Holds either a boxed Integer or a tipoAssuntoLocal.
        ''' </summary>
        Private itemField As Object

        ''' <summary>
        ''' Starts at False, to match the DefaultValue(False) on principal.
        ''' </summary>
        Private principalField As Boolean = false

        ''' <summary>
        ''' The runtime type selects the element. Example: assigning the Integer 1234 writes a
        ''' codigoNacional element whose text is 1234. A tipoAssuntoLocal is written as
        ''' assuntoLocal. A Long or a String matches neither mapping, so serialization throws
        ''' InvalidOperationException. On reading, a codigoNacional element is parsed and stored as
        ''' a boxed Integer.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("assuntoLocal", GetType(tipoAssuntoLocal), Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute("codigoNacional", GetType(Integer), Order:=0)>  _
        Public Property Item() As Object
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
                Me.RaisePropertyChanged("Item")
            End Set
        End Property

        ''' <summary>
        ''' Because the default is False, the attribute appears in the output only when this is
        ''' True. A missing attribute reads back as False through the field initializer.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(false)>  _
        Public Property principal() As Boolean
            Get
                Return Me.principalField
            End Get
            Set
                Me.principalField = value
                Me.RaisePropertyChanged("principal")
            End Set
        End Property

        ''' <summary>
        ''' Same notification contract as in the other classes here. A handler receives "Item" or
        ''' "principal".
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Fires after every set, whether or not the value changed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

End Namespace
