''' <summary>
''' Produces SMS text by loading the named XSLT template through TemplateFiles.Load and applying it
''' to the given XML document, collecting the output in a string.
''' </summary>
Public Class SmsFormat
    Public Shared Function GetSms(ByVal strTranslator As String, ByVal xDocument As Xml.Linq.XDocument) As String
        Dim sbSms As New Text.StringBuilder()
        Dim xctXslt As New Xml.Xsl.XslCompiledTransform()
        Using msXsl As IO.MemoryStream = TemplateFiles.Load(strTranslator)
            Using xntrReader As New Xml.XmlTextReader(msXsl)
                ' With no resolver, parsing the stylesheet cannot fetch external entities or DTDs.
                xntrReader.XmlResolver = Nothing
                xctXslt.Load(xntrReader, Xml.Xsl.XsltSettings.TrustedXslt, Nothing)
            End Using
        End Using

        Using xnrReader As Xml.XmlReader = xDocument.CreateReader()
            ' The stylesheet's own xsl:output settings decide how the text is written.
            Using xwWriter As Xml.XmlWriter = Xml.XmlWriter.Create(sbSms, xctXslt.OutputSettings)
                xctXslt.Transform(xnrReader, xwWriter)
                xwWriter.Flush()
                xwWriter.Close()
            End Using
        End Using

        Return sbSms.ToString()

    End Function
End Class
