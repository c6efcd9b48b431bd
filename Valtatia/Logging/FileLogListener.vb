Option Strict On

Imports System.Globalization
Imports System.IO

Namespace Logging

    ''' <summary>
    ''' Appends each entry as one line to &lt;path&gt;/&lt;name&gt;-yyyyMMdd.log, a new file each day.
    ''' The folder is created when missing.
    ''' </summary>
    Public Class FileLogListener
        Inherits LogListener

        Private m_objSyncRoot As New Object
        Private m_strPath As String
        Private m_strName As String

        Public Sub New(llLevel As LogLevel, strPath As String, strName As String)
            MyBase.New(llLevel)
            m_strPath = strPath
            m_strName = strName
        End Sub

        Protected Overrides Sub WriteEntry(dTimestamp As Date, llLevel As LogLevel, strMessage As String, exError As Exception)
            Dim strLine As String = dTimestamp.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture) & " " & llLevel.ToString().ToUpperInvariant() & " " & strMessage
            ' The exception's text (type, message, stack) stays on the same line.
            If exError IsNot Nothing Then strLine &= " | " & exError.ToString()
            strLine = strLine.Replace(vbCr, "").Replace(vbLf, " | ")

            SyncLock m_objSyncRoot
                Directory.CreateDirectory(m_strPath)
                File.AppendAllText(Path.Combine(m_strPath, m_strName & "-" & dTimestamp.ToString("yyyyMMdd", CultureInfo.InvariantCulture) & ".log"), strLine & Environment.NewLine)
            End SyncLock
        End Sub

    End Class

End Namespace
