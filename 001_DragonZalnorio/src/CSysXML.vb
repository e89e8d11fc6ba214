' Downloads an XML document over HTTP when constructed and keeps it in memory for reading and
' updating single elements. GetElement and SaveElement both find a node by name anywhere in the
' document, then a child element under it. SaveElement writes the whole document to XmlFile, which
' the caller must set first.
Imports System.Xml
Imports System.IO
Imports System.Net

Public Class CSysXML
    Dim mXmlDoc As XmlDocument
    Public XmlFile As String

    Public Sub New(ByVal File As String)
        mXmlDoc = New XmlDocument

        ' File is used as a URL. On a timeout, a non-OK status or any other failure, the document
        ' stays empty and later lookups find nothing.
        Dim WebRequest As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(File)
        '타임아웃시간 설정 단위는 밀리세컨드 6000이면 6초
        WebRequest.Timeout = 5000

        Try

            Dim WebResponse As System.Net.HttpWebResponse = WebRequest.GetResponse()
            If WebResponse Is Nothing Then
                Exit Sub
            End If

            If WebResponse.StatusCode = System.Net.HttpStatusCode.OK Then

                Dim reader As StreamReader = New StreamReader(WebResponse.GetResponseStream)
                Dim s As String = reader.ReadToEnd()
                reader.Close()
                mXmlDoc.LoadXml(s)
            End If
            WebResponse.Close()
        Catch ex As System.Net.WebException
            If ex.Status = WebExceptionStatus.Timeout Then

            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Function GetElement(ByVal node As String, ByVal element As String) As String
        Try
            ' A missing node or element gives Nothing, and using it lands in the Catch, so "$"
            ' means not found.
            Dim psn As XmlNode = mXmlDoc.SelectSingleNode("//" & node)
            Dim pse As XmlNode = psn.SelectSingleNode(element)
            Return pse.InnerText
        Catch ex As Exception
            Return "$"
        End Try
    End Function

    Public Function SaveElement(ByVal node As String, ByVal element As String, ByVal val As String) As Boolean
        On Error GoTo L0
        Dim psn As XmlNode = mXmlDoc.SelectSingleNode("//" & node)
        Dim pse As XmlNode = psn.SelectSingleNode(element)
        pse.InnerText = val

        mXmlDoc.Save(XmlFile)

        Return True
L0:
        Return False
    End Function

End Class
