' Turns an XDocument into an e-mail subject, HTML body and a set of embedded images by running an
' XSLT stylesheet over it. The constructor loads the stylesheet once, and each SetDataSource call
' then runs the transform. During the transform, the stylesheet calls a helper object for
' formatting, building URLs and embedding images. Text the stylesheet emits through xsl:message
' becomes the subject, and each image the helper loads is kept for the caller. SetDataSource must
' run before InlineImages is read, because the image list is only assigned there.
Imports System.IO
Imports System.Text
Imports System.Web
Imports System.Xml
Imports System.Xml.Xsl

Public Class EmailTemplate

    Private m_strSubject As String
    Private m_sbBodyText As New System.Text.StringBuilder
    Private m_lstInlineImages As List(Of EmailQueueImage)
    Private m_xctTranslator As New System.Xml.Xsl.XslCompiledTransform

    Public ReadOnly Property Subject As String
        Get
            Return m_strSubject
        End Get
    End Property

    Public ReadOnly Property Body As String
        Get
            Return m_sbBodyText.ToString()
        End Get
    End Property

    Public ReadOnly Property InlineImages As EmailQueueImage()
        Get
            Return m_lstInlineImages.ToArray()
        End Get
    End Property

    ''' <summary>
    ''' Needs a live HttpContext for the application path. A stylesheet file of the same name in
    ''' App_Data takes precedence over the one compiled into the assembly, whose resource name is
    ''' the assembly name, a dot, then strTranslator.
    ''' </summary>
    Public Sub New(ByVal strTranslator As String)
        ' look for this file in the app_data directory
        Dim strFile As String = Path.Combine(System.Web.HttpContext.Current.Request.PhysicalApplicationPath, "App_Data", strTranslator)

        If File.Exists(strFile) = True Then
            ' the translator was found in the app_data directory. use this instead of embedded resource
            Using fsTranslator As New FileStream(strFile, FileMode.Open, FileAccess.Read, FileShare.Read)
                Using trTranslator As New XmlTextReader(fsTranslator)
                    ' set to TrustedXslt to permit the document function
                    m_xctTranslator.Load(trTranslator, XsltSettings.TrustedXslt, Nothing)
                End Using
            End Using
        Else
            ' use embedded resource instead
            Using trTranslator As IO.Stream = Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Reflection.Assembly.GetExecutingAssembly().GetName().Name & "." & strTranslator)
                Using xtrTranslator As New XmlTextReader(trTranslator)
                    ' set to TrustedXslt to permit the document function
                    m_xctTranslator.Load(xtrTranslator, XsltSettings.TrustedXslt, Nothing)
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Can be called again with new data. The body is cleared first, while the subject and image
    ''' list are replaced, so results from one call never mix with the next.
    ''' </summary>
    Public Sub SetDataSource(ByVal xDoc As XDocument)
        Dim xalArgs As New XsltArgumentList
        ' The listener hooks the argument list's message event, so it has to exist before
        ' Transform runs or xsl:message output would be lost.
        Dim xmlListener As New XsltMessageListener(xalArgs)

        ' add helper methods
        Dim xeHelpers As New XsltExtensions
        ' Stylesheets reach the helper methods by declaring this namespace URI.
        xalArgs.AddExtensionObject("urn:XsltExtensions", xeHelpers)

        m_sbBodyText.Clear()
        Using msContent As New MemoryStream
            xDoc.Save(msContent)
            ' Saving leaves the stream positioned at its end, so it is rewound or the reader would
            ' see no content.
            msContent.Seek(0, SeekOrigin.Begin)
            Using xtrContent As New XmlTextReader(msContent)
                ' Using the stylesheet's own OutputSettings keeps its xsl:output choices, such as
                ' method and indentation, in the body text.
                Using xtwWriter As XmlWriter = XmlWriter.Create(m_sbBodyText, m_xctTranslator.OutputSettings)
                    m_xctTranslator.Transform(xtrContent, xalArgs, xtwWriter)
                    xtwWriter.Flush()
                End Using
            End Using
        End Using

        ' All messages are joined without separators, so a stylesheet emitting "Order " and "42"
        ' gives the subject "Order 42".
        If xmlListener.MessageList.Count > 0 Then
            m_strSubject = xmlListener.Message
        Else
            m_strSubject = String.Empty
        End If
        m_lstInlineImages = xeHelpers.InlineImages
    End Sub

    Private Class XsltMessageListener
        ''' <summary>
        ''' WithEvents together with the Handles clause below wires the handler as soon as the field
        ''' is assigned in the constructor.
        ''' </summary>
        Dim WithEvents m_xalArgs As XsltArgumentList

        Private _MessageList As New List(Of String)
        Public ReadOnly Property MessageList As List(Of String)
            Get
                Return _MessageList
            End Get
        End Property

        Public ReadOnly Property Message As String
            Get
                Return String.Join("", MessageList.ToArray)
            End Get
        End Property

        Private Sub m_xalArgs_XsltMessageEncountered(sender As Object, e As XsltMessageEncounteredEventArgs) Handles m_xalArgs.XsltMessageEncountered
            MessageList.Add(e.Message)
        End Sub

        Sub New(ByVal xalArgs As XsltArgumentList)
            m_xalArgs = xalArgs
        End Sub
    End Class

    Private Class XsltExtensions
        Public InlineImages As New List(Of EmailQueueImage)

        Public Function FormatDateTime(ByVal dInput As DateTime, ByVal strFormat As String) As String
            Return dInput.ToString(strFormat)
        End Function

        Public Function FormatCurrency(ByVal decInput As Decimal) As String
            ' Uses the current culture's currency symbol with two decimals.
            Return decInput.ToString("c2")
        End Function

        ''' <summary>
        ''' The flag arrives as text from XSLT, so both "true" in any case and "1" mean
        ''' weight-based; 1.5 then gives "1.500", while a count of 2 gives "2".
        ''' </summary>
        Public Function FormatQuantity(ByVal decQuantity As Decimal, ByVal strWeightBased As String) As String
            If strWeightBased.ToLower = "true" OrElse strWeightBased = "1" Then
                Return decQuantity.ToString("F3")
            Else
                Return decQuantity.ToString("G0")
            End If
        End Function

        Public Function GetMeasure(ByVal strWeightBased As String) As String
            If strWeightBased.ToLower = "true" OrElse strWeightBased = "1" Then
                Return "KG"
            Else
                Return "EA"
            End If
        End Function

        ''' <summary>
        ''' Addresses already containing "://" pass through unchanged. A virtual path such as
        ''' "~/img/a.png" becomes scheme, "://", the request's host and port, then the
        ''' application-rooted path. Without a request, only the rooted path is returned.
        ''' </summary>
        Public Function ResolveUrl(ByVal strUrl As String) As String
            If System.Web.HttpContext.Current Is Nothing = False Then
                If strUrl.Contains("://") = True Then
                    Return strUrl
                Else
                    With System.Web.HttpContext.Current.Request.Url
                        Return .Scheme & Uri.SchemeDelimiter & .Authority & VirtualPathUtility.ToAbsolute(strUrl)
                    End With
                End If
            Else
                Return VirtualPathUtility.ToAbsolute(strUrl)
            End If
        End Function

        Public Function InlineImage(ByVal strFile As String) As String
            Return InlineImage(strFile, Nothing, Nothing)
        End Function

        Public Function InlineImage(ByVal strFile As String, ByVal strAlt As String) As String
            Return InlineImage(strFile, strAlt, Nothing)
        End Function

        ''' <summary>
        ''' Whatever the source format, the image is re-encoded as PNG and its pixel size copied
        ''' into the style. The random content ID ties the "cid:" reference to the stored bytes. Any
        ''' failure, including a rejected path, returns an empty string and stores no image, so the
        ''' e-mail simply lacks it.
        ''' </summary>
        Public Function InlineImage(ByVal strFile As String, ByVal strAlt As String, ByVal strTitle As String) As String
            Dim eqi As New EmailQueueImage
            Dim intWidth As Integer = -1
            Dim intHeight As Integer = -1

            Try
                eqi.ContentID = Guid.NewGuid.ToString

                ' resolve the attachment to its image
                Using fsFile As New FileStream(GetAttachmentFile(strFile), FileMode.Open, FileAccess.Read, FileShare.Read)
                    Using imgInline As Drawing.Bitmap = CType(Drawing.Image.FromStream(fsFile), Drawing.Bitmap)
                        Using msImage As New MemoryStream
                            imgInline.Save(msImage, Drawing.Imaging.ImageFormat.Png)
                            eqi.MimeType = "image/png"
                            eqi.Contents = msImage.ToArray
                            intWidth = imgInline.Width
                            intHeight = imgInline.Height
                        End Using
                    End Using
                End Using

                InlineImages.Add(eqi)
                Return String.Format("<img src=""cid:{0}"" style=""width: {1}px; height: {2}px;"" alt=""{3}"" title=""{4}"" />", eqi.ContentID, intWidth, intHeight, HttpUtility.HtmlAttributeEncode(If(strAlt, String.Empty)), HttpUtility.HtmlAttributeEncode(If(strTitle, String.Empty)))
            Catch
                Return String.Empty
            End Try
        End Function

        Private Function GetAttachmentFile(ByVal strPath As String) As String
            Dim strFolder As String = System.IO.Path.Combine(System.Web.HttpContext.Current.Request.PhysicalApplicationPath, "App_Data\EmailAttachments")
            ' Going through Uri and GetFullPath resolves ".." segments, so the folder check below
            ' compares the real target directory.
            Dim strFile As String = System.IO.Path.GetFullPath(New System.Uri(System.IO.Path.Combine(strFolder, strPath)).LocalPath)
            Dim fiFile As New FileInfo(strFile)
            Dim der As New DirectoryInfo(strFolder)

            ' The comparison ignores case. A path that resolves outside the attachments folder
            ' throws, and InlineImage turns that into an empty result.
            If fiFile.Directory.FullName.ToLower().StartsWith(der.FullName.ToLower()) Then
                Return strFile
            Else
                Throw New System.Security.SecurityException("Attachment tried to nvaigate outside of the attachments source folder.")
            End If
        End Function
    End Class

End Class
