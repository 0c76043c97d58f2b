Option Explicit On
Imports System.IO

''' <summary>
''' Records the current user and the time of construction, and SaveInfo appends one line with the
''' quoted user name and the start and end times, separated by semicolons, to session.log in the
''' application folder.
''' </summary>
Public Class clsSession

    Private m_Start As DateTime
    Private m_End As DateTime
    Private m_User As String

    Public Sub New()
        m_Start = Now
        m_User = My.User.Name
    End Sub

    Public Sub SaveInfo()
        m_End = Now
        Try
            ' Append creates the log when it does not exist yet.
            Dim objectStream As New FileStream(My.Application.Info.DirectoryPath & "\session.log", FileMode.Append)
            Dim streamwriter As New StreamWriter(objectStream)
            Try
                streamwriter.WriteLine("""" & m_User & """" & ";" & m_Start & ";" & m_End)
                streamwriter.Flush()
            Finally
                streamwriter.Dispose()
                objectStream.Dispose()
            End Try
        Catch ex As Exception
        End Try
    End Sub

End Class
