' A dialog that lists every certificate in one X509 store and lets the user pick one. Load reads
' the store into StoreCertificates, then builds one bordered panel per certificate, named by its
' position in that collection. Clicking a panel or any of its labels highlights that panel and
' stores its position in SelectedPanel. OK takes the certificate at that position into Certificate
' and closes the dialog. Cancel closes it only after a Yes answer, leaving Certificate unset. The
' collection must not change between Load and OK, because panel names are used directly as
' collection indexes.
Imports System.Security.Cryptography.X509Certificates

Public Class CertificateSelector

    Private _storeLocation As StoreLocation
    Private _storeName As StoreName

    Private Property StoreCertificates As X509Certificate2Collection
    ''' <summary>
    ''' Position of the highlighted panel in StoreCertificates, or Nothing until the first click.
    ''' </summary>
    Private Property SelectedPanel As Int32?

    ''' <summary>
    ''' Assigned only in btnOK_Click, through its backing field; it stays Nothing if the dialog
    ''' closes any other way.
    ''' </summary>
    Public ReadOnly Property Certificate As X509Certificate2

    ''' <summary>
    ''' Leaves the store fields at their defaults; the other constructor sets which store Load
    ''' reads.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(storeLocation As StoreLocation, storeName As StoreName)
        InitializeComponent()
        Me._storeLocation = storeLocation
        Me._storeName = storeName
    End Sub

    Private Sub CertificateSelector_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Must run before ShowCertificates, which enumerates StoreCertificates.
        LoadCertificates()
        ShowCertificates()
    End Sub

    Private Sub CertificateSelector_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Brings the dialog to the foreground once it is first displayed.
        Me.Activate()
    End Sub

    Private Sub LoadCertificates()
        Dim x509Store As New X509Store(Me._storeName, Me._storeLocation)
        ' MaxAllowed opens the store with the highest access allowed; the collection taken from it
        ' is kept after Close and indexed later by OK.
        x509Store.Open(OpenFlags.MaxAllowed)
        Me.StoreCertificates = x509Store.Certificates
        x509Store.Close()
    End Sub

    Private Sub ShowCertificates()
        Dim countID As Int32 = 0
        ' Panels are 14 pixels narrower when there are more than three certificates: four
        ' certificates give 349, three give 363.
        Dim widthPanel As Int32 = If(Me.StoreCertificates.Count > 3, 349, 363)
        Dim ce As X509Certificate2Enumerator = Me.StoreCertificates.GetEnumerator()
        While ce.MoveNext
            Dim x509 As X509Certificate2 = ce.Current

            Dim labelCertName As New Label
            ' Falls back to the subject with every "CN=" removed; other parts stay, so "CN=Foo,
            ' O=Bar" shows as "Foo, O=Bar".
            labelCertName.Text = If(String.IsNullOrEmpty(x509.FriendlyName), x509.Subject.Replace("CN=", String.Empty), x509.FriendlyName)
            labelCertName.Font = New Font(FontFamily.GenericSansSerif, 12.0!, FontStyle.Bold)
            labelCertName.Width = widthPanel
            ' Label clicks go to CertificateLabel_Click, which selects the parent panel, so
            ' clicking the text selects just like clicking the panel.
            AddHandler labelCertName.Click, AddressOf CertificateLabel_Click


            Dim labelIssuer As New Label
            labelIssuer.Text = String.Format("Emissor: {0}", x509.Issuer.Replace("CN=", String.Empty))
            labelIssuer.Font = New Font(FontFamily.GenericSansSerif, 8.0!)
            labelIssuer.Width = widthPanel
            labelIssuer.Height = 15
            labelIssuer.Location = New Point(0, 25)
            AddHandler labelIssuer.Click, AddressOf CertificateLabel_Click


            Dim labelValidade As New Label
            labelValidade.Text = String.Format("Validade {0} a {1}",
                                               x509.NotBefore.ToShortDateString,
                                               x509.NotAfter.ToShortDateString)
            labelValidade.Font = New Font(FontFamily.GenericSansSerif, 8.0!)
            labelValidade.Width = widthPanel
            labelValidade.Location = New Point(0, 40)
            AddHandler labelValidade.Click, AddressOf CertificateLabel_Click


            Dim certificatePanel As New Panel
            ' The name is the certificate's position in enumeration order; SelectCertificate
            ' parses it and btnOK_Click uses it as the collection index.
            certificatePanel.Name = countID.ToString
            certificatePanel.BorderStyle = BorderStyle.FixedSingle
            certificatePanel.Width = widthPanel
            certificatePanel.Height = 65
            ' Panels are 65 pixels tall and placed every 70 pixels, leaving 5-pixel gaps; the
            ' third panel (countID 2) sits at y = 140.
            certificatePanel.Location = New Point(5, 70 * countID)
            certificatePanel.Controls.Add(labelCertName)
            certificatePanel.Controls.Add(labelIssuer)
            certificatePanel.Controls.Add(labelValidade)
            AddHandler certificatePanel.Click, AddressOf CertificatePanel_Click

            Me.pnlCertificateContainer.Controls.Add(certificatePanel)
            countID += 1
        End While
    End Sub

    Private Sub CertificatePanel_Click(sender As Object, e As EventArgs)
        Dim panel As Control = sender
        SelectCertificate(panel)
    End Sub

    Private Sub CertificateLabel_Click(sender As Object, e As EventArgs)
        Dim label As Control = sender
        ' The label's parent is its certificate panel; SelectCertificate returns early if it is
        ' Nothing.
        SelectCertificate(label.Parent)
    End Sub

    Private Sub SelectCertificate(panel As Control)
        If (panel Is Nothing) Then Return
        Dim panelID As Int32 = Convert.ToInt32(panel.Name)
        ' Only the previously selected panel is reset, found by name among the container's direct
        ' children; clicking the same panel again skips the reset and simply repaints it.
        If Me.SelectedPanel.HasValue Then
            If Me.SelectedPanel <> panelID Then
                Dim previousPanel As Control = Me.pnlCertificateContainer.Controls.Find(Me.SelectedPanel.ToString, False).FirstOrDefault
                If previousPanel IsNot Nothing Then
                    previousPanel.BackColor = Color.WhiteSmoke
                End If
            End If
        End If
        panel.BackColor = Color.LightBlue
        Me.SelectedPanel = panelID
    End Sub

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        If Me.SelectedPanel.HasValue Then
            ' HasValue was checked, so the conversion cannot fail; Item takes the certificate by
            ' position, matching the panel name.
            _Certificate = Me.StoreCertificates.Item(CType(Me.SelectedPanel, Int32))
            Me.Close()
            Return
        End If
        ' With no selection the dialog stays open after the warning.
        MessageBox.Show("Nenhum certificado selecionado!", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click
        ' Cancel asks for confirmation and closes only on Yes; since Certificate is set only by
        ' OK, it stays Nothing.
        Dim userConfirmed As Boolean = MessageBox.Show("Ao menos um certificado deve ser selecionado. Deseja prosseguir?", "Confirmação", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes
        If userConfirmed Then
            Me.Close()
        End If
    End Sub
End Class
