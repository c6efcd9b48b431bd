Option Strict On

Namespace Logging

    ''' <summary>
    ''' Base of the listeners that Log hands its entries to. Entries below the listener's level are
    ''' dropped here, so a listener only writes what passes its level.
    ''' </summary>
    Public MustInherit Class LogListener

        Private m_llLevel As LogLevel

        Protected Sub New(llLevel As LogLevel)
            m_llLevel = llLevel
        End Sub

        Friend Sub Write(dTimestamp As Date, llLevel As LogLevel, strMessage As String, exError As Exception)
            If llLevel >= m_llLevel Then WriteEntry(dTimestamp, llLevel, strMessage, exError)
        End Sub

        ''' <summary>
        ''' Writes one entry that has passed the level check. exError may be Nothing.
        ''' </summary>
        Protected MustOverride Sub WriteEntry(dTimestamp As Date, llLevel As LogLevel, strMessage As String, exError As Exception)

    End Class

End Namespace
