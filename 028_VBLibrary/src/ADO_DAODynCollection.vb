''' <summary>
''' Adds DAO's Append and Delete as abstract members over ADO_DAOCollection, so each derived
''' collection decides how an object is added and removed.
''' </summary>
Friend MustInherit Class ADO_DAODynCollection(Of T As DAOObject)
  Inherits ADO_DAOCollection(Of T)
  Implements IDAODynCollection(Of T)

#Region "    Constructors    "

  Protected Sub New()
    MyBase.New()
  End Sub

#End Region 'Constructors

#Region "    Public Methods    "

  Public MustOverride Sub Append(ByVal obj As T) Implements IDAODynCollection(Of T).Append

  Public MustOverride Sub Delete(ByVal name As String) Implements IDAODynCollection(Of T).Delete

#End Region 'Public Methods

End Class
