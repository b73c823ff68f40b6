' Appends each logged text as one line to a fixed log file.
Imports System.IO

Module modLogging

    Private m_objSyncObject As New Object

    Public Function LogToFile(strText As String)

        ' The shared lock makes writers on different threads take turns, so their lines do not
        ' interleave in the file.
        SyncLock m_objSyncObject

            Using fsStream As New FileStream("C:\Temp\RennoVel.log", FileMode.Append, FileAccess.Write)

                Using swWriter As New StreamWriter(fsStream)
                    swWriter.WriteLine(strText)
                End Using

            End Using

        End SyncLock

    End Function

End Module
