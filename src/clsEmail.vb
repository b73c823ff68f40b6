Imports System.Net.Mail
Imports System.Net.Security
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Xml
Imports System.Xml.Xsl

''' <summary>
''' One instance holds one compiled template; call SetDataSource before each Send, since Send reads
''' whatever document was set last.
''' </summary>
Friend Class clsEmail
	' declare vars
	Private m_xctTranslator As XslCompiledTransform
	Private m_xdDataSource As XmlDocument
	''' <summary>
	''' Shared, so Send on every instance and the shared Test all wait on the same lock.
	''' </summary>
	Private Shared m_objSyncObject As Object = New Object

	' initiate
	Public Sub New(strTranslator As String)
		' load translator
		m_xctTranslator = New XslCompiledTransform
		Using msTranslator As MemoryStream = TemplateFiles.Load(strTranslator)
			Using xtr As New XmlTextReader(msTranslator)
				' TrustedXslt lets the template use embedded script blocks and the document()
				' function.
				m_xctTranslator.Load(xtr, XsltSettings.TrustedXslt, Nothing)
			End Using
		End Using
	End Sub

	' declare methods
	Public Sub SetDataSource(xdDocument As XmlDocument)
		' load data source
		m_xdDataSource = xdDocument
	End Sub
	Public Sub Send(strTo As String)
		' create email
		' define vars
		Dim mmMail As MailMessage = New MailMessage, smSmtp As SmtpClient
		' set properties
		mmMail.From = New MailAddress(Settings.EmailFrom)
		mmMail.To.Add(strTo)
		' create extension argument
		Dim xalArguments As XsltArgumentList = New XsltArgumentList
		' Template calls in this namespace reach an object that holds the message being built.
		xalArguments.AddExtensionObject("urn:XsltExtensions", New clsXsltExtensions(mmMail))
		' create body
		Dim sb As StringBuilder = New StringBuilder
		Using msDataSource As MemoryStream = New MemoryStream
			m_xdDataSource.Save(msDataSource)
			' Rewind after saving, or the reader starts at the end of the stream and finds no
			' data.
			msDataSource.Seek(0, SeekOrigin.Begin)
			Using xtrData As XmlTextReader = New XmlTextReader(msDataSource)
				' Uses the template's own output settings; the body is read only after this writer
				' is flushed and closed.
				Using xtwResult As XmlWriter = XmlWriter.Create(sb, m_xctTranslator.OutputSettings)
					m_xctTranslator.Transform(xtrData, xalArguments, xtwResult)
					xtwResult.Flush()
				End Using
			End Using
		End Using
		mmMail.Body = sb.ToString
		mmMail.IsBodyHtml = True
		' create new smtp object
		smSmtp = New SmtpClient(Settings.EmailServer, Settings.EmailPort)
		smSmtp.Credentials = New System.Net.NetworkCredential(Settings.EmailUsername, Settings.EmailPassword)
		smSmtp.EnableSsl = Settings.EmailUseSsl
		' send an email - lock thread to allow ssl certificate to be set
		SyncLock m_objSyncObject
			' The callback is process-wide, so the lock stops concurrent sends from saving and
			' restoring each other's value.
			Dim rvccCallback As Net.Security.RemoteCertificateValidationCallback
			' store current value
			rvccCallback = Net.ServicePointManager.ServerCertificateValidationCallback
			' set call back
			Net.ServicePointManager.ServerCertificateValidationCallback = Function(s As Object, certificate As X509Certificate, chain As X509Chain, policyErrors As SslPolicyErrors) policyErrors = SslPolicyErrors.None
			' send
			smSmtp.Send(mmMail)
			' set back to original value
			Net.ServicePointManager.ServerCertificateValidationCallback = rvccCallback
		End SyncLock
		smSmtp.Dispose()
		mmMail.Dispose()
	End Sub
	''' <summary>
	''' Every setting is passed in rather than read from Settings, and no template is used.
	''' </summary>
	Public Shared Sub Test(strServer As String, intPort As Integer, blnUseSsl As Boolean, strUsername As String, strPassword As String, strFrom As String, strTo As String, strSubject As String, strBody As String)
		' create email
		' define vars
		Dim mmMail As MailMessage = New MailMessage, smSmtp As SmtpClient
		' set properties
		mmMail.From = New MailAddress(strFrom)
		mmMail.To.Add(strTo)
		mmMail.Subject = strSubject
		mmMail.Body = strBody
		mmMail.IsBodyHtml = False
		' create new smtp object
		smSmtp = New SmtpClient(strServer, intPort)
		smSmtp.Credentials = New System.Net.NetworkCredential(strUsername, strPassword)
		smSmtp.EnableSsl = blnUseSsl
		' send an email - lock thread to allow ssl certificate to be set
		SyncLock m_objSyncObject
			Dim rvccCallback As Net.Security.RemoteCertificateValidationCallback
			' store current value
			rvccCallback = Net.ServicePointManager.ServerCertificateValidationCallback
			' set call back
			Net.ServicePointManager.ServerCertificateValidationCallback = Function(s As Object, certificate As X509Certificate, chain As X509Chain, policyErrors As SslPolicyErrors) policyErrors = SslPolicyErrors.None
			' send
			smSmtp.Send(mmMail)
			' set back to original value
			Net.ServicePointManager.ServerCertificateValidationCallback = rvccCallback
		End SyncLock
		smSmtp.Dispose()
		mmMail.Dispose()
	End Sub
End Class
