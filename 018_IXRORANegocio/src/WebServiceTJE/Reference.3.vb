' Serializable data classes for the process-query and communication-content-query messages and
' their responses. XmlSerializer maps each class to an XML type in one of two namespaces. Request
' classes carry credentials and selection criteria, and response classes carry sucesso, mensagem
' and the returned process or communications. Each property setter stores its backing field and
' then calls the class's own RaisePropertyChanged, so bound views see every assignment. Value-type
' members paired with a Specified flag are written only when the flag is True. Members that can
' hold several element names rely on the runtime type or a choice-identifier member to pick the
' name.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace IXRORA.Negocio.WebServiceTJE
    
    ''' <summary>
    ''' One process movement: optional complemento texts, exactly one local or national movement in
    ''' Item, linked document ids, and three attributes (identificador, sigilo level, date-time).
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")>  _
    Public Class tipoMovimentoProcessual
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Each array entry becomes a separate repeated complemento element; Nothing or an empty
        ''' array writes no complemento elements at all.
        ''' </summary>
        Private complementoField() As String
        
        ''' <summary>
        ''' Typed as Object because it holds either a tipoMovimentoLocal or a tipoMovimentoNacional;
        ''' XmlSerializer cannot write a value of any other type here.
        ''' </summary>
        Private itemField As Object
        
        Private idDocumentoVinculadoField() As String
        
        ''' <summary>
        ''' Written as an attribute; when Nothing the attribute is left out of the output.
        ''' </summary>
        Private identificadorMovimentoField As String
        
        ''' <summary>
        ''' Integer defaults to 0, so a missing attribute and an explicit 0 look the same here;
        ''' nivelSigiloFieldSpecified tells them apart.
        ''' </summary>
        Private nivelSigiloField As Integer
        
        ''' <summary>
        ''' XmlSerializer pairs this flag with nivelSigilo by the Specified naming rule: it sets it
        ''' to True when the attribute is read, and writes the attribute only when it is True.
        ''' </summary>
        Private nivelSigiloFieldSpecified As Boolean
        
        ''' <summary>
        ''' Kept as the raw attribute text with no date parsing; whatever string is assigned is
        ''' written verbatim.
        ''' </summary>
        Private dataHoraField As String
        
        ''' <summary>
        ''' Order fixes element sequence within the type; once any element member uses Order,
        ''' XmlSerializer requires it on every element member of the class, so a new element
        ''' property needs its own Order value.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("complemento", Order:=0)>  _
        Public Property complemento() As String()
            Get
                Return Me.complementoField
            End Get
            Set
                Me.complementoField = value
                ' The event fires after the field is stored, so handlers reading the property see
                ' the new value; it fires even when the same value is assigned again.
                Me.RaisePropertyChanged("complemento")
            End Set
        End Property
        
        ''' <summary>
        ''' Both element names share Order 1 because they are alternatives at the same position. On
        ''' write the runtime type selects the name (tipoMovimentoLocal gives movimentoLocal); on
        ''' read the element name selects the type built.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("movimentoLocal", GetType(tipoMovimentoLocal), Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute("movimentoNacional", GetType(tipoMovimentoNacional), Order:=1)>  _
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
        ''' Repeated idDocumentoVinculado elements written after the movement element, one per array
        ''' entry.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("idDocumentoVinculado", Order:=2)>  _
        Public Property idDocumentoVinculado() As String()
            Get
                Return Me.idDocumentoVinculadoField
            End Get
            Set
                Me.idDocumentoVinculadoField = value
                Me.RaisePropertyChanged("idDocumentoVinculado")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlAttribute places this on the movimento element itself rather than as a child, so its
        ''' position is not governed by Order.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property identificadorMovimento() As String
            Get
                Return Me.identificadorMovimentoField
            End Get
            Set
                Me.identificadorMovimentoField = value
                Me.RaisePropertyChanged("identificadorMovimento")
            End Set
        End Property
        
        ''' <summary>
        ''' Example: nivelSigilo = 5 with nivelSigiloSpecified False writes no nivelSigilo attribute
        ''' at all; set the flag to True to emit nivelSigilo="5".
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nivelSigilo() As Integer
            Get
                Return Me.nivelSigiloField
            End Get
            Set
                Me.nivelSigiloField = value
                Me.RaisePropertyChanged("nivelSigilo")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore stops the flag from being written as its own attribute; it only steers whether
        ''' nivelSigilo is written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property nivelSigiloSpecified() As Boolean
            Get
                Return Me.nivelSigiloFieldSpecified
            End Get
            Set
                Me.nivelSigiloFieldSpecified = value
                Me.RaisePropertyChanged("nivelSigiloSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property dataHora() As String
            Get
                Return Me.dataHoraField
            End Get
            Set
                Me.dataHoraField = value
                Me.RaisePropertyChanged("dataHora")
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by RaisePropertyChanged from every property setter with the property's name as
        ''' text.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Protected so derived classes can raise the event too; VB RaiseEvent does nothing when no
        ''' handler is attached, so no null check is needed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)

            ' The name passed must match the property name exactly for binding consumers to
            ' refresh the right member.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))

        End Sub

    End Class
    
    ''' <summary>
    ''' A judicial process as returned by a query: basic header data, then the movement list, then
    ''' the attached documents, in that element order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")>  _
    Public Class tipoProcessoJudicial
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Serialized as a dadosBasicos element; when Nothing the element is omitted.
        ''' </summary>
        Private dadosBasicosField As tipoCabecalhoProcesso
        
        ''' <summary>
        ''' Each entry is written as its own movimento element; order of the array is kept in the
        ''' output.
        ''' </summary>
        Private movimentoField() As tipoMovimentoProcessual
        
        Private documentoField() As tipoDocumento
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property dadosBasicos() As tipoCabecalhoProcesso
            Get
                Return Me.dadosBasicosField
            End Get
            Set
                Me.dadosBasicosField = value
                Me.RaisePropertyChanged("dadosBasicos")
            End Set
        End Property
        
        ''' <summary>
        ''' Element name is set explicitly to the singular movimento, so the array is written as
        ''' repeated siblings with no wrapper element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("movimento", Order:=1)>  _
        Public Property movimento() As tipoMovimentoProcessual()
            Get
                Return Me.movimentoField
            End Get
            Set
                Me.movimentoField = value
                Me.RaisePropertyChanged("movimento")
            End Set
        End Property
        
        ''' <summary>
        ''' Repeated documento elements written after all movimento elements because of Order 2.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("documento", Order:=2)>  _
        Public Property documento() As tipoDocumento()
            Get
                Return Me.documentoField
            End Get
            Set
                Me.documentoField = value
                Me.RaisePropertyChanged("documento")
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by each setter of this class with the name of the changed property.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Same pattern as the other classes: the event fires after each setter has stored its
        ''' field.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)

            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))

        End Sub

    End Class

    ''' <summary>
    ''' Response to the process query: a success flag, a message, and the process when one was
    ''' returned.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/tipos-servico-intercomunicacao-2.2.2")>  _
    Public Class tipoConsultarProcessoResposta
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Boolean with no Specified partner, so a sucesso element is always written, with false
        ''' when never set.
        ''' </summary>
        Private sucessoField As Boolean
        
        Private mensagemField As String
        
        ''' <summary>
        ''' Filled on read from the processo element; stays Nothing if the response has none.
        ''' </summary>
        Private processoField As tipoProcessoJudicial
        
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
        
        ''' <summary>
        ''' Written as a mensagem element after sucesso; a Nothing value leaves the element out.
        ''' </summary>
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
        
        ''' <summary>
        ''' Order 2 puts the process after sucesso and mensagem in the response body.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property processo() As tipoProcessoJudicial
            Get
                Return Me.processoField
            End Get
            Set
                Me.processoField = value
                Me.RaisePropertyChanged("processo")
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by every setter of this response class.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Passes Me as sender so a handler shared by several responses can tell which one changed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)

            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))

        End Sub

    End Class

    ''' <summary>
    ''' Process-query request: credentials, the process number, an optional reference date, an
    ''' optional movements flag, and a free list of choice items.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/tipos-servico-intercomunicacao-2.2.2")>  _
    Public Class tipoConsultarProcesso
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' First element of the request because of Order 0; written as element text exactly as
        ''' assigned.
        ''' </summary>
        Private idConsultanteField As String
        
        Private senhaConsultanteField As String
        
        Private numeroProcessoField As String
        
        ''' <summary>
        ''' Kept as raw text; no date validation or formatting is applied before sending.
        ''' </summary>
        Private dataReferenciaField As String
        
        ''' <summary>
        ''' Only written when movimentosSpecified is True; otherwise the element is absent and False
        ''' is just the default.
        ''' </summary>
        Private movimentosField As Boolean
        
        ''' <summary>
        ''' Set to True by the serializer when a movimentos element is read, and checked on write
        ''' before emitting movimentos.
        ''' </summary>
        Private movimentosFieldSpecified As Boolean
        
        ''' <summary>
        ''' Parallel to itemsElementNameField: entry i here is the value and entry i there names its
        ''' element, so both arrays must have the same length.
        ''' </summary>
        Private itemsField() As Object
        
        ''' <summary>
        ''' Example: Items = {True, "abc"} with ItemsElementName = {incluirCabecalho, documento}
        ''' writes incluirCabecalho=true then documento=abc, in array order.
        ''' </summary>
        Private itemsElementNameField() As ItemsChoiceType
        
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
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property dataReferencia() As String
            Get
                Return Me.dataReferenciaField
            End Get
            Set
                Me.dataReferenciaField = value
                Me.RaisePropertyChanged("dataReferencia")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 4 places movimentos after dataReferencia; the Specified flag decides whether it
        ''' appears at all.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property movimentos() As Boolean
            Get
                Return Me.movimentosField
            End Get
            Set
                Me.movimentosField = value
                Me.RaisePropertyChanged("movimentos")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag out of the XML; it only controls output of movimentos.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property movimentosSpecified() As Boolean
            Get
                Return Me.movimentosFieldSpecified
            End Get
            Set
                Me.movimentosFieldSpecified = value
                Me.RaisePropertyChanged("movimentosSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' incluirCabecalho and incluirDocumentos are both Boolean, so the runtime type alone
        ''' cannot choose the name; XmlChoiceIdentifier makes the serializer read each name from
        ''' ItemsElementName instead. Each value's type must match its chosen name: String for
        ''' documento, Boolean for the other two.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("documento", GetType(String), Order:=5),  _
         System.Xml.Serialization.XmlElementAttribute("incluirCabecalho", GetType(Boolean), Order:=5),  _
         System.Xml.Serialization.XmlElementAttribute("incluirDocumentos", GetType(Boolean), Order:=5),  _
         System.Xml.Serialization.XmlChoiceIdentifierAttribute("ItemsElementName")>  _
        Public Property Items() As Object()
            Get
                Return Me.itemsField
            End Get
            Set
                Me.itemsField = value
                Me.RaisePropertyChanged("Items")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore means this array is never written as its own element; it only supplies names
        ''' for Items through the choice identifier, and on read it is filled with the name of each
        ''' item found.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("ItemsElementName", Order:=6),  _
         System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ItemsElementName() As ItemsChoiceType()
            Get
                Return Me.itemsElementNameField
            End Get
            Set
                Me.itemsElementNameField = value
                Me.RaisePropertyChanged("ItemsElementName")
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by each setter of the request with the property name as text.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Fires after the field is stored, matching every other class here.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)

            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))

        End Sub

    End Class

    ''' <summary>
    ''' One procedural communication: recipient, process number, text, documents, parameters and one
    ''' open extension element, plus attributes for reference date, term, sigilo level, id,
    ''' communication type and term type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")>  _
    Public Class tipoComunicacaoProcessual
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Written as the first child element; when Nothing the destinatario element is omitted.
        ''' </summary>
        Private destinatarioField As tipoParte
        
        Private processoField As String
        
        Private teorField As String
        
        ''' <summary>
        ''' Repeated documento elements, one per entry, after teor.
        ''' </summary>
        Private documentoField() As tipoDocumento
        
        ''' <summary>
        ''' Each string becomes a separate parametro element in array order.
        ''' </summary>
        Private parametroField() As String
        
        ''' <summary>
        ''' XmlAnyElement lets this hold one element the schema does not name, kept as a raw
        ''' XmlElement so its content passes through unchanged.
        ''' </summary>
        Private anyField As System.Xml.XmlElement
        
        Private dataReferenciaField As String
        
        ''' <summary>
        ''' Integer default 0; prazoFieldSpecified decides whether the prazo attribute is written.
        ''' </summary>
        Private prazoField As Integer
        
        ''' <summary>
        ''' Set by the serializer when prazo is read; must be set to True by callers before prazo is
        ''' emitted.
        ''' </summary>
        Private prazoFieldSpecified As Boolean
        
        Private nivelSigiloField As Integer
        
        ''' <summary>
        ''' Same Specified rule as prazo, for the nivelSigilo attribute.
        ''' </summary>
        Private nivelSigiloFieldSpecified As Boolean
        
        Private idField As String
        
        Private tipoComunicacaoField As String
        
        ''' <summary>
        ''' Value type paired with its own Specified flag, so the attribute appears only when
        ''' tipoPrazoFieldSpecified is True.
        ''' </summary>
        Private tipoPrazoField As tipoPrazo
        
        Private tipoPrazoFieldSpecified As Boolean
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property destinatario() As tipoParte
            Get
                Return Me.destinatarioField
            End Get
            Set
                Me.destinatarioField = value
                Me.RaisePropertyChanged("destinatario")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property processo() As String
            Get
                Return Me.processoField
            End Get
            Set
                Me.processoField = value
                Me.RaisePropertyChanged("processo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property teor() As String
            Get
                Return Me.teorField
            End Get
            Set
                Me.teorField = value
                Me.RaisePropertyChanged("teor")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("documento", Order:=3)>  _
        Public Property documento() As tipoDocumento()
            Get
                Return Me.documentoField
            End Get
            Set
                Me.documentoField = value
                Me.RaisePropertyChanged("documento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("parametro", Order:=4)>  _
        Public Property parametro() As String()
            Get
                Return Me.parametroField
            End Get
            Set
                Me.parametroField = value
                Me.RaisePropertyChanged("parametro")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 5 places the extension element after all parametro elements.
        ''' </summary>
        <System.Xml.Serialization.XmlAnyElementAttribute(Order:=5)>  _
        Public Property Any() As System.Xml.XmlElement
            Get
                Return Me.anyField
            End Get
            Set
                Me.anyField = value
                Me.RaisePropertyChanged("Any")
            End Set
        End Property
        
        ''' <summary>
        ''' Attribute on the communication element, so its placement ignores Order; Nothing omits
        ''' it.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property dataReferencia() As String
            Get
                Return Me.dataReferenciaField
            End Get
            Set
                Me.dataReferenciaField = value
                Me.RaisePropertyChanged("dataReferencia")
            End Set
        End Property
        
        ''' <summary>
        ''' Written only when prazoSpecified is True; example: prazo = 10 with the flag False sends
        ''' no prazo attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property prazo() As Integer
            Get
                Return Me.prazoField
            End Get
            Set
                Me.prazoField = value
                Me.RaisePropertyChanged("prazo")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property prazoSpecified() As Boolean
            Get
                Return Me.prazoFieldSpecified
            End Get
            Set
                Me.prazoFieldSpecified = value
                Me.RaisePropertyChanged("prazoSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Pairs with nivelSigiloSpecified under the same naming rule used for prazo.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nivelSigilo() As Integer
            Get
                Return Me.nivelSigiloField
            End Get
            Set
                Me.nivelSigiloField = value
                Me.RaisePropertyChanged("nivelSigilo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property nivelSigiloSpecified() As Boolean
            Get
                Return Me.nivelSigiloFieldSpecified
            End Get
            Set
                Me.nivelSigiloFieldSpecified = value
                Me.RaisePropertyChanged("nivelSigiloSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Attribute; a Nothing id leaves the attribute out.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("id")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property tipoComunicacao() As String
            Get
                Return Me.tipoComunicacaoField
            End Get
            Set
                Me.tipoComunicacaoField = value
                Me.RaisePropertyChanged("tipoComunicacao")
            End Set
        End Property
        
        ''' <summary>
        ''' Written as an attribute only when tipoPrazoSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property tipoPrazo() As tipoPrazo
            Get
                Return Me.tipoPrazoField
            End Get
            Set
                Me.tipoPrazoField = value
                Me.RaisePropertyChanged("tipoPrazo")
            End Set
        End Property
        
        ''' <summary>
        ''' Serializer sets this on read when tipoPrazo was present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tipoPrazoSpecified() As Boolean
            Get
                Return Me.tipoPrazoFieldSpecified
            End Get
            Set
                Me.tipoPrazoFieldSpecified = value
                Me.RaisePropertyChanged("tipoPrazoSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by every setter of the communication class.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)

            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))

        End Sub

    End Class

    ''' <summary>
    ''' Response to the communication-content query: success flag, message, and the returned
    ''' communications.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/tipos-servico-intercomunicacao-2.2.2")>  _
    Public Class tipoConsultarTeorComunicacaoResposta
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private sucessoField As Boolean
        
        Private mensagemField As String
        
        ''' <summary>
        ''' Each entry is written as its own comunicacao element; Nothing means no comunicacao
        ''' elements in the response.
        ''' </summary>
        Private comunicacaoField() As tipoComunicacaoProcessual
        
        ''' <summary>
        ''' Always written, like the other response's sucesso, since no Specified flag exists.
        ''' </summary>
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
        
        <System.Xml.Serialization.XmlElementAttribute("comunicacao", Order:=2)>  _
        Public Property comunicacao() As tipoComunicacaoProcessual()
            Get
                Return Me.comunicacaoField
            End Get
            Set
                Me.comunicacaoField = value
                Me.RaisePropertyChanged("comunicacao")
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by each setter of this response class.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)

            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))

        End Sub

    End Class

    ''' <summary>
    ''' Communication-content query request: credentials and exactly one selector, either
    ''' identificadorAviso or numeroProcesso.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/tipos-servico-intercomunicacao-2.2.2")>  _
    Public Class tipoConsultarTeorComunicacao
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idConsultanteField As String
        
        Private senhaConsultanteField As String
        
        ''' <summary>
        ''' Both candidate names carry a String, so the value alone cannot pick the element;
        ''' itemElementNameField decides it.
        ''' </summary>
        Private itemField As String
        
        ''' <summary>
        ''' Holds the element name for Item; example: Item = "123" with ItemElementName set to
        ''' numeroProcesso writes numeroProcesso=123.
        ''' </summary>
        Private itemElementNameField As ItemChoiceType
        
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
        
        ''' <summary>
        ''' XmlChoiceIdentifier points at ItemElementName; without it XmlSerializer could not tell
        ''' which of the two String elements to write or which one was read.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("identificadorAviso", GetType(String), Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute("numeroProcesso", GetType(String), Order:=2),  _
         System.Xml.Serialization.XmlChoiceIdentifierAttribute("ItemElementName")>  _
        Public Property Item() As String
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
                Me.RaisePropertyChanged("Item")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore stops this from becoming its own element; the serializer uses it only as the
        ''' choice name for Item and sets it on read.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3),  _
         System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ItemElementName() As ItemChoiceType
            Get
                Return Me.itemElementNameField
            End Get
            Set
                Me.itemElementNameField = value
                Me.RaisePropertyChanged("ItemElementName")
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by each setter with the property name as text.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Same raise-after-store pattern as every other class in the namespace.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)

            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))

        End Sub

    End Class

End Namespace
