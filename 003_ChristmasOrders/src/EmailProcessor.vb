' Builds outgoing emails by assembling an XML document from order or user data, rendering it
' through an XSLT-based EmailTemplate, and saving the result as an EmailQueue row instead of
' sending it at once. A second stage loads queued rows, turns each into a MailMessage through the
' nested SendableMail class, and sends it with an SMTP client that authenticates either with user
' and password or with a Microsoft OAuth2 token. The outcome is written back to the row: a UTC
' send timestamp on success, or a raised try count and the error text on failure. The shared
' OAuth2 object keeps its token between sends, so later sends reuse it until it is within a minute
' of expiry.
Imports System.IO
Imports System.Net.Mail
Imports System.Threading.Tasks
Imports System.Web
Imports System.Xml.Linq
Imports Valtatia.OAuth2.Smtp

Public Class EmailProcessor
  ''' <summary>
  ''' Shared by every SendAsync call, so a token acquired once is reused by later sends until
  ''' SendAsync finds it empty or close to expiry.
  ''' </summary>
  Private Shared ms_moaAuth As New MicrosoftOAuth2

  ''' <summary>
  ''' Queues the order confirmation for the customer's address without sending it; a later call to
  ''' ProcessAllMailAsync or ProcessSingleEmailAsync delivers it. The template receives one Email
  ''' element holding Config, Header and Body, and dates are written in the round-trip "O" format.
  ''' </summary>
  Public Shared Sub SendOrderEmail(ohOrder As OrderHeader)
    Dim xdEmail As New XDocument
    Dim etEmail As EmailTemplate
    Dim eqEmail As New EmailQueue
    Dim xeEmail, xeBody, xeOrder, xeConfig As XElement
    Dim dctProducts As Dictionary(Of Integer, Product) = Product.Load
    Dim pProduct As Product


    'Load config section
    xeConfig = <Config>
                 <CompanyName><%= Config.CompanyName %></CompanyName>
               </Config>

    'Load header section
    xeOrder = <Header>
                <FirstName><%= ohOrder.FirstName %></FirstName>
                <LastName><%= ohOrder.LastName %></LastName>
                <CompanyName><%= ohOrder.CompanyName %></CompanyName>
                <Email><%= ohOrder.Email %></Email>
                <Address1><%= ohOrder.Address1 %></Address1>
                <Address2><%= ohOrder.Address2 %></Address2>
                <City><%= ohOrder.City %></City>
                <State><%= ohOrder.State %></State>
                <Postcode><%= ohOrder.Postcode %></Postcode>
                <Phone><%= ohOrder.Phone %></Phone>
                <Deposit><%= ohOrder.Deposit %></Deposit>
                <Entered><%= ohOrder.Entered.ToString("O") %></Entered>
                <DeliveryDate><%= ohOrder.DeliveryDate.ToString("O") %></DeliveryDate>
                <PurchaseOrderNo><%= ohOrder.PONumber %></PurchaseOrderNo>
                <Notes><%= ohOrder.Notes %></Notes>
                <TotalExTax><%= ohOrder.TotalExTax %></TotalExTax>
                <TotalTax><%= ohOrder.TotalTax %></TotalTax>
                <TotalIncTax><%= ohOrder.TotalIncTax %></TotalIncTax>
                <PaymentStatus><%= ohOrder.PaymentStatus.ToString() %></PaymentStatus>
                <PaymentReference><%= If(ohOrder.PaymentReference, String.Empty) %></PaymentReference>
                <Occasion><%= Config.OrderEmailOccasion %></Occasion>
              </Header>

    'Load body section
    xeBody = <Body></Body>
    For Each olLine In ohOrder.Lines
      ' The dictionary indexer throws KeyNotFoundException when a line's ProductID is not among
      ' the loaded products, which aborts the whole method before anything is queued.
      pProduct = dctProducts(olLine.ProductID)
      xeBody.Add(<Line>
                   <Quantity><%= olLine.Quantity %></Quantity>
                   <Category><%= pProduct.Category %></Category>
                   <Code><%= pProduct.Code %></Code>
                   <Name><%= pProduct.Name %></Name>
                   <Unit><%= olLine.Unit %></Unit>
                   <Notes><%= olLine.Notes %></Notes>
                   <Taxable><%= If(olLine.Taxable, "1", "0") %></Taxable>
                   <WeightBased><%= GetWeightBased(olLine, pProduct) %></WeightBased>
                   <UnitPriceExTax><%= olLine.UnitPriceExTax %></UnitPriceExTax>
                   <UnitPriceTax><%= olLine.UnitPriceTax %></UnitPriceTax>
                   <UnitPriceIncTax><%= olLine.UnitPriceIncTax %></UnitPriceIncTax>
                   <LineTotalExTax><%= olLine.LineTotalExTax %></LineTotalExTax>
                   <LineTotalTax><%= olLine.LineTotalTax %></LineTotalTax>
                   <LineTotalIncTax><%= olLine.LineTotalIncTax %></LineTotalIncTax>
                 </Line>)
    Next

    'Combine them all as an email
    xeEmail = <Email>
                <%= xeConfig %>
                <%= xeOrder %>
                <%= xeBody %>
              </Email>
    xdEmail.Add(xeEmail)

    'Load email template and apply this data
    If Config.ShowPrices Then
      ' Both templates get the same document, price elements included; only the choice of XSLT
      ' differs.
      etEmail = New EmailTemplate("OrderEmail.xslt")
    Else
      etEmail = New EmailTemplate("OrderEmailNoPrices.xslt")
    End If
    etEmail.SetDataSource(xdEmail)

    'Load it into queue
    eqEmail.EmailFrom = Config.SmtpFrom
    eqEmail.EmailTo = ohOrder.Email
    eqEmail.Subject = etEmail.Subject
    eqEmail.Body = etEmail.Body
    ' Inline images made by the template are stored with the queued row so SendableMail can attach
    ' them later under their ContentIDs.
    eqEmail.Images.AddRange(etEmail.InlineImages)
    eqEmail.Save()
  End Sub

  ''' <summary>
  ''' The line's unit takes priority over the product flag. A line whose Unit equals the configured
  ''' kilo type gives "1" even when the product's WeightBased is False. The each type gives "0". Any
  ''' other unit falls back to the product's own flag.
  ''' </summary>
  Private Shared Function GetWeightBased(olLine As OrderLine, pProduct As Product) As String
    If olLine.Unit = Config.RALBETOItemTypeKilo Then
      Return "1"
    ElseIf olLine.Unit = Config.RALBETOItemTypeEach Then
      Return "0"
    Else
      Return If(pProduct.WeightBased, "1", "0")
    End If
  End Function

  ''' <summary>
  ''' Uses the same build, render and queue steps as SendOrderEmail, but the data is a User section
  ''' whose ResetKey element carries the account's current password reset key into
  ''' ResetPassword.xslt.
  ''' </summary>
  Public Shared Sub SendPasswordReset(uaUser As UserAccount)
    Dim xdEmail As New XDocument
    Dim etEmail As EmailTemplate
    Dim eqEmail As New EmailQueue
    Dim xeEmail, xeUser, xeConfig As XElement


    'Load config section
    xeConfig = <Config>
                 <CompanyName><%= Config.CompanyName %></CompanyName>
               </Config>

    'Load user section
    xeUser = <User>
               <Email><%= uaUser.Email %></Email>
               <DisplayName><%= uaUser.DisplayName %></DisplayName>
               <ResetKey><%= uaUser.PasswordResetKey %></ResetKey>
             </User>

    'Combine them all as an email
    xeEmail = <Email>
                <%= xeConfig %>
                <%= xeUser %>
              </Email>
    xdEmail.Add(xeEmail)

    'Load email template and apply this data
    etEmail = New EmailTemplate("ResetPassword.xslt")
    etEmail.SetDataSource(xdEmail)

    'Load it into queue
    eqEmail.EmailFrom = Config.SmtpFrom
    eqEmail.EmailTo = uaUser.Email
    eqEmail.Subject = etEmail.Subject
    eqEmail.Body = etEmail.Body
    eqEmail.Images.AddRange(etEmail.InlineImages)
    eqEmail.Save()
  End Sub

  ''' <summary>
  ''' Sends the same User data as SendPasswordReset, reset key included, and differs only in using
  ''' Register.xslt. A change to the User section's shape must be made in both methods to keep the
  ''' templates consistent.
  ''' </summary>
  Public Shared Sub SendInvitation(uaUser As UserAccount)
    Dim xdEmail As New XDocument
    Dim etEmail As EmailTemplate
    Dim eqEmail As New EmailQueue
    Dim xeEmail, xeUser, xeConfig As XElement


    'Load config section
    xeConfig = <Config>
                 <CompanyName><%= Config.CompanyName %></CompanyName>
               </Config>

    'Load user section
    xeUser = <User>
               <Email><%= uaUser.Email %></Email>
               <DisplayName><%= uaUser.DisplayName %></DisplayName>
               <ResetKey><%= uaUser.PasswordResetKey %></ResetKey>
             </User>

    'Combine them all as an email
    xeEmail = <Email>
                <%= xeConfig %>
                <%= xeUser %>
              </Email>
    xdEmail.Add(xeEmail)

    'Load email template and apply this data
    etEmail = New EmailTemplate("Register.xslt")
    etEmail.SetDataSource(xdEmail)

    'Load it into queue
    eqEmail.EmailFrom = Config.SmtpFrom
    eqEmail.EmailTo = uaUser.Email
    eqEmail.Subject = etEmail.Subject
    eqEmail.Body = etEmail.Body
    eqEmail.Images.AddRange(etEmail.InlineImages)
    eqEmail.Save()
  End Sub

  ''' <summary>
  ''' Turns a queued row into a MailMessage and owns the MemoryStreams behind its attachments, which
  ''' must stay open until the send has finished. Disposing the wrapper releases them.
  ''' </summary>
  Private Class SendableMail
    Implements IDisposable

    Private m_blnDisposed As Boolean
    Private m_mmMessage As MailMessage
    Private m_lstContentStreams As New List(Of MemoryStream)

    Public ReadOnly Property Message As MailMessage
      Get
        Return m_mmMessage
      End Get
    End Property

    Public Sub New(eqEmail As EmailQueue)
      Dim stStream As MemoryStream
      Dim aaAttach As Attachment

      'Init
      m_lstContentStreams = New List(Of MemoryStream)

      'Create mail message
      m_mmMessage = New MailMessage
      m_mmMessage.From = New MailAddress(eqEmail.EmailFrom)

      'Set to address, here we do basic checks on To list as it's
      'come from a user
      For Each strTo In eqEmail.EmailTo.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
        m_mmMessage.To.Add(New MailAddress(strTo))
      Next
      ' The configured Bcc list is added to every message built here, including reset and
      ' invitation emails, not just orders.
      If Not String.IsNullOrEmpty(Config.OrderEmailBcc) Then
        For Each bcc In Config.OrderEmailBcc.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
          m_mmMessage.Bcc.Add(bcc)
        Next
      End If

      'Load body and subject
      m_mmMessage.Subject = eqEmail.Subject
      m_mmMessage.Body = eqEmail.Body
      ' The body is the HTML produced by the XSLT template when the email was queued.
      m_mmMessage.IsBodyHtml = True

      'Add attachments/inline images
      For Each itImage In eqEmail.Images
        ' Each stream is kept in the list instead of being disposed in the loop, because the
        ' Attachment reads from it only when the message is written during the send.
        stStream = New MemoryStream(itImage.Contents)
        m_lstContentStreams.Add(stStream)
        aaAttach = New Attachment(stStream, New System.Net.Mime.ContentType(itImage.MimeType))
        aaAttach.ContentId = itImage.ContentID
        aaAttach.ContentDisposition.Inline = True
        aaAttach.ContentDisposition.DispositionType = "inline"
        m_mmMessage.Attachments.Add(aaAttach)
      Next
    End Sub

    ''' <summary>
    ''' The flag makes repeated calls do nothing. Only the attachment streams are released here.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
      If Not m_blnDisposed Then
        If disposing Then
          For Each strm In m_lstContentStreams
            strm.Dispose()
          Next
        End If
        m_blnDisposed = True
      End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      Dispose(disposing:=True)
      ' Follows the standard dispose pattern and tells the runtime no finalizer run is needed.
      GC.SuppressFinalize(Me)
    End Sub
  End Class

  ''' <summary>
  ''' Loads unsent rows that are still under the configured try limit and sends them one after
  ''' another. A failure is recorded on its own row and the loop moves on, so one bad address
  ''' doesn't stop the rest of the batch.
  ''' </summary>
  Public Shared Async Function ProcessAllMailAsync() As Task
    Dim lstEmails As List(Of EmailQueue)
    ' Mono does not carry HttpContext.Current across an Await; Save needs it for the connection.
    Dim hcContext As HttpContext = HttpContext.Current

    'Load emails
    lstEmails = EmailQueue.LoadUnsent(Config.EmailSendTryLimit)

    'Send
    If lstEmails.Count > 0 Then
      For Each eq In lstEmails
        Try
          Await SendAsync(eq)
          eq.SendTimestampUTC = DateTime.UtcNow
        Catch e As Exception
          eq.SendTryCount += 1
          eq.LastSendError = e.GetType().Name & ": " & e.Message
        End Try
        ' Restores the context captured before the first Await so that Save can find its
        ' connection. This runs after every send, whether it succeeded or failed.
        HttpContext.Current = hcContext
        eq.Save()
      Next
    End If
  End Function

  ''' <summary>
  ''' Throws when the ID isn't found. Unlike the batch method, it saves the failure and then
  ''' rethrows so the caller sees the error. It doesn't check the try limit or whether the row was
  ''' already sent.
  ''' </summary>
  Public Shared Async Function ProcessSingleEmailAsync(gID As Guid) As Task
    Dim eq As EmailQueue
    Dim hcContext As HttpContext = HttpContext.Current

    'Load email
    eq = EmailQueue.LoadByID(gID)
    If eq Is Nothing Then
      Throw New ApplicationException("Email ID not found.")
    Else
      Try
        Await SendAsync(eq)
        ' The context is restored before Save on both the success path and the failure path.
        HttpContext.Current = hcContext
        eq.SendTimestampUTC = DateTime.UtcNow
        eq.Save()
      Catch e As Exception
        HttpContext.Current = hcContext
        eq.SendTryCount += 1
        eq.LastSendError = e.GetType().Name & ": " & e.Message
        eq.Save()
        Throw
      End Try
    End If
  End Function

  ''' <summary>
  ''' A new client is built for each email from the current Config values.
  ''' </summary>
  Private Shared Async Function SendAsync(eqEmail As EmailQueue) As Task
    Dim smServer As ExtendedSmtpClient
    Dim smlEmail As SendableMail

    'Create client
    Select Case Config.SmtpServiceType
      Case SmtpServiceType.Basic
        smServer = New ExtendedSmtpClient(Config.SmtpHost, Config.SmtpPort) With {
          .EnableSsl = Config.SmtpUseSsl,
          .AuthProvider = New SmtpAuthProviderUserPass(Config.SmtpUser, Config.SmtpPass)
        }
      Case SmtpServiceType.MicrosoftOAuth2
        ' Refreshes when there is no token or when it expires within a minute. For a token
        ' expiring 30 seconds from now, now plus one minute is later than the expiry, so a new
        ' token is fetched before the send.
        If String.IsNullOrEmpty(ms_moaAuth.Token) OrElse ms_moaAuth.TokenExpiryUtc <= DateTime.UtcNow.AddMinutes(1) Then
          Await ms_moaAuth.AcquireEmailTokenAsync(Config.SmtpUser, Config.SmtpPass)
        End If
        ' The XOAUTH2 login uses the Username held by the OAuth2 object, not Config.SmtpUser
        ' directly.
        smServer = New ExtendedSmtpClient(Config.SmtpHost, Config.SmtpPort) With {
            .EnableSsl = Config.SmtpUseSsl,
            .AuthProvider = New SmtpAuthProviderXOAuth2(ms_moaAuth.Username, ms_moaAuth.Token)
          }
      ' An unknown service type throws inside SendAsync, so callers record it on the row like any
      ' other send failure.
      Case Else
        Throw New ApplicationException("Invalid SMTP service type.")
    End Select

    'Load message
    smlEmail = New SendableMail(eqEmail)
    ' The Using block disposes the attachment streams only after the awaited send has completed.
    Using smlEmail
      Await smServer.SendAsync(smlEmail.Message)
    End Using
  End Function
End Class
