' Web fault whose ResponseError body repeats the HTTP status as ErrorCode. The one-argument
' constructor sets both to 400 Bad Request.
Imports System.Net
Imports System.ServiceModel.Web

Public Class IntegrationException
    Inherits WebFaultException(Of ResponseError)

    Sub New(errorMessage As String)
        MyBase.New(New ResponseError With {.ErrorCode = HttpStatusCode.BadRequest, .ErrorMessage = errorMessage}, HttpStatusCode.BadRequest)
    End Sub

    Sub New(errorMessage As String, statusCode As HttpStatusCode)
        MyBase.New(New ResponseError With {.ErrorCode = CInt(statusCode), .ErrorMessage = errorMessage}, statusCode)
    End Sub

End Class
