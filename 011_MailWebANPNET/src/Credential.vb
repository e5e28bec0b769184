Imports System.Xml.Serialization

' The Quote4_1 credential and the request and reply that list the waiting mails, beside the
' messages of Reference.vb.

<XmlTypeAttribute([Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class Credential
    Public Property userId() As String
    Public Property password() As String
End Class

<XmlTypeAttribute([Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class Mail
    Public Property messageId() As String
    Public Property mailType() As MailType
End Class

<XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getMails
    Public Property credential() As Credential
End Class

<XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getMailsResponse
    <XmlArrayItemAttribute("mail", IsNullable:=False)>  _
    Public Property mails() As Mail()
End Class
