' Declares some of this form's controls as public WithEvents fields of PrilaLio types, plus four
' Windows Forms ImageLists, so any method of the class can bind their events with a Handles
' clause.
Partial Friend Class frmConsultaProcessos
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one detaches Handles-bound
    ''' handlers from the old instance and attaches them to the new one.
    ''' </summary>
    Public WithEvents cmdSequenciaPosterior As PrilaLio.SUCommandButton
    Public WithEvents Label52 As PrilaLio.SULabel
    Public WithEvents Label53 As PrilaLio.SULabel
    Public WithEvents Label54 As PrilaLio.SULabel
    Public WithEvents Label55 As PrilaLio.SULabel
    ''' <summary>
    ''' Despite its prefix, frmSAJ is declared as a PrilaLio.SUPictureBox, not a form.
    ''' </summary>
    Public WithEvents frmSAJ As PrilaLio.SUPictureBox
    Public WithEvents picEmailVara As PrilaLio.SUPictureBox
    Public WithEvents picEmailHabilitado As PrilaLio.SUPictureBox
    Public WithEvents picSiteHabilitado As PrilaLio.SUPictureBox
    Public WithEvents Label71 As PrilaLio.SULabel
    Public WithEvents Label70 As PrilaLio.SULabel
    Public WithEvents Label68 As PrilaLio.SULabel
    Public WithEvents Label57 As PrilaLio.SULabel
    Public WithEvents Label63 As PrilaLio.SULabel
    Public WithEvents Label19 As PrilaLio.SULabel
    Public WithEvents Label25 As PrilaLio.SULabel
    Public WithEvents Label27 As PrilaLio.SULabel
    Public WithEvents Label28 As PrilaLio.SULabel
    Public WithEvents Label29 As PrilaLio.SULabel
    Public WithEvents Label30 As PrilaLio.SULabel
    Public WithEvents Label31 As PrilaLio.SULabel
    Public WithEvents Label32 As PrilaLio.SULabel
    Public WithEvents Label33 As PrilaLio.SULabel
    Public WithEvents Label34 As PrilaLio.SULabel
    Public WithEvents Label35 As PrilaLio.SULabel
    Public WithEvents Label36 As PrilaLio.SULabel
    Public WithEvents Label37 As PrilaLio.SULabel
    Public WithEvents Label38 As PrilaLio.SULabel
    Public WithEvents Label39 As PrilaLio.SULabel
    Public WithEvents Label40 As PrilaLio.SULabel
    Public WithEvents Label41 As PrilaLio.SULabel
    ''' <summary>
    ''' These four are standard Windows Forms ImageLists rather than PrilaLio types, so their images
    ''' are read by index or key from the Images collection.
    ''' </summary>
    Public WithEvents imglstPetEletronico_Control As System.Windows.Forms.ImageList
    Public WithEvents imgSite_Control As System.Windows.Forms.ImageList
    Public WithEvents imgEmail_Control As System.Windows.Forms.ImageList
    Public WithEvents imgEmailVara_Control As System.Windows.Forms.ImageList
End Class
