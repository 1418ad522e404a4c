' Defines six data classes that XmlSerializer turns into XML and reads back from XML. Each class
' pairs private backing fields with public properties, and attributes on those properties fix the
' element names, the element order, which values become XML attributes, and the XML namespace.
' Each setter stores its value and then calls its own class's RaisePropertyChanged, so listeners
' see every assignment. The classes nest: tipoEntregarManifestacaoProcessual holds a
' tipoCabecalhoProcesso in Item, and the header holds arrays of tipoPoloProcessual. Optional
' value-type members come with a companion Specified flag, and callers must set that flag along
' with the value.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace IXRORA.Negocio.WebServiceTJE
    
    ''' <summary>
    ''' Payload of three string elements written in Order 0, 1 and 2. A string left as Nothing is
    ''' left out of the output entirely rather than written as an empty element, so the receiver
    ''' sees the element as absent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/tipos-servico-intercomunicacao-2.2.2")>  _
    Public Class tipoConsultarAlteracao
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing fields hold exactly what the setters receive, and the getters return them
        ''' unchanged, with no trimming or validation.
        ''' </summary>
        Private idConsultanteField As String
        
        Private senhaConsultanteField As String
        
        Private numeroProcessoField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property idConsultante() As String
            Get
                Return Me.idConsultanteField
            End Get
            Set
                Me.idConsultanteField = value
                Me.RaisePropertyChanged("idConsultante")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property senhaConsultante() As String
            Get
                Return Me.senhaConsultanteField
            End Get
            Set
                Me.senhaConsultanteField = value
                Me.RaisePropertyChanged("senhaConsultante")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property numeroProcesso() As String
            Get
                Return Me.numeroProcessoField
            End Get
            Set
                Me.numeroProcessoField = value
                Me.RaisePropertyChanged("numeroProcesso")
            End Set
        End Property
        
        ''' <summary>
        ''' VB's Event statement creates a hidden PropertyChangedEvent delegate field, and
        ''' RaisePropertyChanged reads that field directly to find the subscribers.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Every setter calls this after storing its field, so a handler that reads the property
        ''' inside the callback already sees the new value. Nothing compares old and new values, so
        ''' assigning the same value twice raises the event twice.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copying the delegate into a local before testing it means that a handler removed on
            ' another thread between the test and the call cannot leave a Nothing to be invoked.
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers attached, as on a freshly constructed instance being filled by
            ' the deserializer, the set completes silently.
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/tipos-servico-intercomunicacao-2.2.2")>  _
    Public Class tipoEntregarManifestacaoProcessualResposta
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' sucesso is a Boolean with no Specified companion, so it is always written, including
        ''' False. A response read without this element keeps the default False.
        ''' </summary>
        Private sucessoField As Boolean
        
        Private mensagemField As String
        
        Private protocoloRecebimentoField As String
        
        ''' <summary>
        ''' dataOperacao is kept as plain text, with no date parsing or format check, so whatever
        ''' string arrives is passed on unchanged.
        ''' </summary>
        Private dataOperacaoField As String
        
        ''' <summary>
        ''' Marked base64Binary, so the bytes are written as base64 text and decoded back to bytes
        ''' on reading. For example, the bytes 1, 2, 3 are written as "AQID". Nothing leaves the
        ''' element out.
        ''' </summary>
        Private reciboField() As Byte
        
        ''' <summary>
        ''' The element attribute names each item and has no wrapper, so each array entry becomes
        ''' its own sibling parametro element after recibo. An empty or Nothing array writes no
        ''' parametro elements.
        ''' </summary>
        Private parametroField() As tipoParametro
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property sucesso() As Boolean
            Get
                Return Me.sucessoField
            End Get
            Set
                Me.sucessoField = value
                Me.RaisePropertyChanged("sucesso")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property mensagem() As String
            Get
                Return Me.mensagemField
            End Get
            Set
                Me.mensagemField = value
                Me.RaisePropertyChanged("mensagem")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property protocoloRecebimento() As String
            Get
                Return Me.protocoloRecebimentoField
            End Get
            Set
                Me.protocoloRecebimentoField = value
                Me.RaisePropertyChanged("protocoloRecebimento")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property dataOperacao() As String
            Get
                Return Me.dataOperacaoField
            End Get
            Set
                Me.dataOperacaoField = value
                Me.RaisePropertyChanged("dataOperacao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=4)>  _
        Public Property recibo() As Byte()
            Get
                Return Me.reciboField
            End Get
            Set
                Me.reciboField = value
                Me.RaisePropertyChanged("recibo")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("parametro", Order:=5)>  _
        Public Property parametro() As tipoParametro()
            Get
                Return Me.parametroField
            End Get
            Set
                Me.parametroField = value
                Me.RaisePropertyChanged("parametro")
            End Set
        End Property
        
        ''' <summary>
        ''' Same change-notification pattern as the other classes, and each class keeps its own
        ''' separate event and subscriber list.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")>  _
    Public Class tipoParametro
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' nome and valor are XML attributes, so an instance becomes one element with two
        ''' attributes and no child content. For example, nome "a" and valor "b" give nome="a"
        ''' valor="b". The element's own name comes from the member that holds the instance
        ''' (parametro, parametros or outroParametro), not from this class.
        ''' </summary>
        Private nomeField As String
        
        ''' <summary>
        ''' A Nothing string here drops that attribute from the element rather than writing it
        ''' empty.
        ''' </summary>
        Private valorField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nome() As String
            Get
                Return Me.nomeField
            End Get
            Set
                ' The setters do no checks, so duplicate nome values across several instances in
                ' one array are all written as given.
                Me.nomeField = value
                Me.RaisePropertyChanged("nome")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property valor() As String
            Get
                Return Me.valorField
            End Get
            Set
                Me.valorField = value
                Me.RaisePropertyChanged("valor")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/tipos-servico-intercomunicacao-2.2.2")>  _
    Public Class tipoEntregarManifestacaoProcessual
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Request body whose elements are written in Order 0 through 6: three strings, the header
        ''' in Item, the documento list, dataEnvio and the parametros list.
        ''' </summary>
        Private idManifestanteField As String
        
        Private senhaManifestanteField As String
        
        Private numeroProcessoField As String
        
        ''' <summary>
        ''' Declared as Object, but the XmlElement attribute maps only tipoCabecalhoProcesso, under
        ''' the name dadosBasicos. Serializing therefore accepts Nothing or a tipoCabecalhoProcesso
        ''' and fails for any other type, because no element name is mapped for it. Reading a
        ''' dadosBasicos element creates a tipoCabecalhoProcesso.
        ''' </summary>
        Private itemField As Object
        
        ''' <summary>
        ''' Each tipoDocumento in the array is written as a separate documento element placed
        ''' between the dadosBasicos header and dataEnvio. Nothing writes none.
        ''' </summary>
        Private documentoField() As tipoDocumento
        
        Private dataEnvioField As String
        
        ''' <summary>
        ''' The element name parametros is applied to every entry, one element per tipoParametro,
        ''' after dataEnvio. The response class uses the singular name parametro for the same type.
        ''' </summary>
        Private parametrosField() As tipoParametro
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property idManifestante() As String
            Get
                Return Me.idManifestanteField
            End Get
            Set
                Me.idManifestanteField = value
                Me.RaisePropertyChanged("idManifestante")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property senhaManifestante() As String
            Get
                Return Me.senhaManifestanteField
            End Get
            Set
                Me.senhaManifestanteField = value
                Me.RaisePropertyChanged("senhaManifestante")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property numeroProcesso() As String
            Get
                Return Me.numeroProcessoField
            End Get
            Set
                Me.numeroProcessoField = value
                Me.RaisePropertyChanged("numeroProcesso")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("dadosBasicos", GetType(tipoCabecalhoProcesso), Order:=3)>  _
        Public Property Item() As Object
            Get
                Return Me.itemField
            End Get
            Set
                ' The event name "Item" matches the property name rather than the XML element name
                ' dadosBasicos, so binding code must listen for Item.
                Me.itemField = value
                Me.RaisePropertyChanged("Item")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("documento", Order:=4)>  _
        Public Property documento() As tipoDocumento()
            Get
                Return Me.documentoField
            End Get
            Set
                Me.documentoField = value
                Me.RaisePropertyChanged("documento")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property dataEnvio() As String
            Get
                Return Me.dataEnvioField
            End Get
            Set
                Me.dataEnvioField = value
                Me.RaisePropertyChanged("dataEnvio")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("parametros", Order:=6)>  _
        Public Property parametros() As tipoParametro()
            Get
                Return Me.parametrosField
            End Get
            Set
                Me.parametrosField = value
                Me.RaisePropertyChanged("parametros")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")>  _
    Public Class tipoCabecalhoProcesso
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Header whose child elements come first (Order 0 through 8, each array flattened into
        ''' repeated sibling elements), while intervencaoMP, nivelSigilo, dataAjuizamento,
        ''' tamanhoProcesso, competencia, numero, codigoLocalidade and classeProcessual are written
        ''' as XML attributes on the header element itself.
        ''' </summary>
        Private poloField() As tipoPoloProcessual
        
        Private assuntoField() As tipoAssuntoProcessual
        
        ''' <summary>
        ''' Each string in this array becomes its own magistradoAtuante element, with the string as
        ''' its text.
        ''' </summary>
        Private magistradoAtuanteField() As String
        
        Private processoVinculadoField() As tipoVinculacaoProcessual
        
        Private prioridadeField() As String
        
        Private outroParametroField() As tipoParametro
        
        ''' <summary>
        ''' valorCausa is written only while valorCausaSpecified is True. XmlSerializer sets that
        ''' flag to True when it reads the element, so a header read without valorCausa shows 0 with
        ''' the flag False.
        ''' </summary>
        Private valorCausaField As Double
        
        ''' <summary>
        ''' Setting valorCausa does not touch this flag. After valorCausa = 150.5 with the flag
        ''' still False, no valorCausa element is written. Both must be set.
        ''' </summary>
        Private valorCausaFieldSpecified As Boolean
        
        Private orgaoJulgadorField As tipoOrgaoJulgador
        
        Private outrosnumerosField() As String
        
        ''' <summary>
        ''' intervencaoMP is written as the attribute "true" or "false", and only when
        ''' intervencaoMPSpecified is True. Otherwise the attribute is absent, which is not the same
        ''' as "false".
        ''' </summary>
        Private intervencaoMPField As Boolean
        
        Private intervencaoMPFieldSpecified As Boolean
        
        ''' <summary>
        ''' nivelSigilo has no Specified companion, so it is always written, and an unset header
        ''' carries nivelSigilo="0".
        ''' </summary>
        Private nivelSigiloField As Integer
        
        ''' <summary>
        ''' dataAjuizamento stays text, and a Nothing value drops the attribute.
        ''' </summary>
        Private dataAjuizamentoField As String
        
        ''' <summary>
        ''' Written only when tamanhoProcessoSpecified is True. Its value 0 is written as "0" only
        ''' if the flag is set.
        ''' </summary>
        Private tamanhoProcessoField As Integer
        
        Private tamanhoProcessoFieldSpecified As Boolean
        
        ''' <summary>
        ''' competencia is optional in the same way. For example, competencia = 5 with
        ''' competenciaSpecified False writes no attribute, and setting the flag to True writes
        ''' competencia="5".
        ''' </summary>
        Private competenciaField As Integer
        
        Private competenciaFieldSpecified As Boolean
        
        Private numeroField As String
        
        Private codigoLocalidadeField As String
        
        ''' <summary>
        ''' classeProcessual has no Specified companion either, so it is always emitted, and the
        ''' default 0 is sent unless a caller assigns a real value.
        ''' </summary>
        Private classeProcessualField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("polo", Order:=0)>  _
        Public Property polo() As tipoPoloProcessual()
            Get
                Return Me.poloField
            End Get
            Set
                Me.poloField = value
                Me.RaisePropertyChanged("polo")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("assunto", Order:=1)>  _
        Public Property assunto() As tipoAssuntoProcessual()
            Get
                Return Me.assuntoField
            End Get
            Set
                Me.assuntoField = value
                Me.RaisePropertyChanged("assunto")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("magistradoAtuante", Order:=2)>  _
        Public Property magistradoAtuante() As String()
            Get
                Return Me.magistradoAtuanteField
            End Get
            Set
                Me.magistradoAtuanteField = value
                Me.RaisePropertyChanged("magistradoAtuante")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("processoVinculado", Order:=3)>  _
        Public Property processoVinculado() As tipoVinculacaoProcessual()
            Get
                Return Me.processoVinculadoField
            End Get
            Set
                Me.processoVinculadoField = value
                Me.RaisePropertyChanged("processoVinculado")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("prioridade", Order:=4)>  _
        Public Property prioridade() As String()
            Get
                Return Me.prioridadeField
            End Get
            Set
                Me.prioridadeField = value
                Me.RaisePropertyChanged("prioridade")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("outroParametro", Order:=5)>  _
        Public Property outroParametro() As tipoParametro()
            Get
                Return Me.outroParametroField
            End Get
            Set
                Me.outroParametroField = value
                Me.RaisePropertyChanged("outroParametro")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property valorCausa() As Double
            Get
                Return Me.valorCausaField
            End Get
            Set
                Me.valorCausaField = value
                Me.RaisePropertyChanged("valorCausa")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property valorCausaSpecified() As Boolean
            Get
                Return Me.valorCausaFieldSpecified
            End Get
            Set
                ' The flag raises its own change event, separate from valorCausa, so listeners can
                ' tell when the value starts or stops being sent.
                Me.valorCausaFieldSpecified = value
                Me.RaisePropertyChanged("valorCausaSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property orgaoJulgador() As tipoOrgaoJulgador
            Get
                Return Me.orgaoJulgadorField
            End Get
            Set
                Me.orgaoJulgadorField = value
                Me.RaisePropertyChanged("orgaoJulgador")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("outrosnumeros", Order:=8)>  _
        Public Property outrosnumeros() As String()
            Get
                Return Me.outrosnumerosField
            End Get
            Set
                Me.outrosnumerosField = value
                Me.RaisePropertyChanged("outrosnumeros")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property intervencaoMP() As Boolean
            Get
                Return Me.intervencaoMPField
            End Get
            Set
                ' Assigning a Boolean here does not mark it as present; intervencaoMPSpecified
                ' must also be set for the attribute to appear.
                Me.intervencaoMPField = value
                Me.RaisePropertyChanged("intervencaoMP")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property intervencaoMPSpecified() As Boolean
            Get
                Return Me.intervencaoMPFieldSpecified
            End Get
            Set
                Me.intervencaoMPFieldSpecified = value
                Me.RaisePropertyChanged("intervencaoMPSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nivelSigilo() As Integer
            Get
                ' Any Integer is accepted, negatives included, because the setter performs no
                ' range check.
                Return Me.nivelSigiloField
            End Get
            Set
                Me.nivelSigiloField = value
                Me.RaisePropertyChanged("nivelSigilo")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property dataAjuizamento() As String
            Get
                Return Me.dataAjuizamentoField
            End Get
            Set
                Me.dataAjuizamentoField = value
                Me.RaisePropertyChanged("dataAjuizamento")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property tamanhoProcesso() As Integer
            Get
                Return Me.tamanhoProcessoField
            End Get
            Set
                Me.tamanhoProcessoField = value
                Me.RaisePropertyChanged("tamanhoProcesso")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tamanhoProcessoSpecified() As Boolean
            Get
                Return Me.tamanhoProcessoFieldSpecified
            End Get
            Set
                Me.tamanhoProcessoFieldSpecified = value
                Me.RaisePropertyChanged("tamanhoProcessoSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property competencia() As Integer
            Get
                Return Me.competenciaField
            End Get
            Set
                ' Stores the number only; the attribute still depends on competenciaSpecified
                ' being True.
                Me.competenciaField = value
                Me.RaisePropertyChanged("competencia")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property competenciaSpecified() As Boolean
            Get
                Return Me.competenciaFieldSpecified
            End Get
            Set
                ' XmlSerializer also sets this flag to True when it reads a competencia attribute,
                ' so after reading, it shows whether the attribute was present.
                Me.competenciaFieldSpecified = value
                Me.RaisePropertyChanged("competenciaSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property numero() As String
            Get
                Return Me.numeroField
            End Get
            Set
                Me.numeroField = value
                Me.RaisePropertyChanged("numero")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property codigoLocalidade() As String
            Get
                Return Me.codigoLocalidadeField
            End Get
            Set
                Me.codigoLocalidadeField = value
                Me.RaisePropertyChanged("codigoLocalidade")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property classeProcessual() As Integer
            Get
                Return Me.classeProcessualField
            End Get
            Set
                Me.classeProcessualField = value
                Me.RaisePropertyChanged("classeProcessual")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")>  _
    Public Class tipoPoloProcessual
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Each tipoParte in the array is written as a repeated parte child element. The polo value
        ''' sits on this element as an attribute, not as a child.
        ''' </summary>
        Private parteField() As tipoParte
        
        ''' <summary>
        ''' polo becomes an XML attribute, written only while poloSpecified is True.
        ''' </summary>
        Private poloField As modalidadePoloProcessual
        
        ''' <summary>
        ''' The presence flag for polo. It stays False until a caller sets it or a read finds the
        ''' polo attribute.
        ''' </summary>
        Private poloFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("parte", Order:=0)>  _
        Public Property parte() As tipoParte()
            Get
                Return Me.parteField
            End Get
            Set
                Me.parteField = value
                Me.RaisePropertyChanged("parte")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property polo() As modalidadePoloProcessual
            Get
                Return Me.poloField
            End Get
            Set
                ' Changing polo does not set poloSpecified, so a newly assigned polo is not
                ' written until the flag is also raised.
                Me.poloField = value
                Me.RaisePropertyChanged("polo")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property poloSpecified() As Boolean
            Get
                Return Me.poloFieldSpecified
            End Get
            Set
                ' Clearing this flag drops the polo attribute on the next serialization without
                ' changing the stored polo value.
                Me.poloFieldSpecified = value
                Me.RaisePropertyChanged("poloSpecified")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same copy-then-invoke pattern as the other classes, applied to this class's own
        ''' subscribers.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
End Namespace
