''' <summary>
''' Loads one language file of integer-keyed messages into a shared dictionary and serves them with
''' placeholders expanded. SelectLanguage must run first: it picks the folder from NomeProdotto and
''' the file from the language id, then LoadMessages clears and refills msgLoaderInstance. GetMsg
''' then reads from it, turning the literal two characters "\n" into line breaks and "%appname%"
''' into NomeProdotto.
''' </summary>
Module MsgLoader
    Public NomeProdotto As String
    Public msgLoaderInstance As New MessageLoader()

    Public Function GetMsg(ByVal id As Int32) As String
        Dim rtnMsg As String

        rtnMsg = msgLoaderInstance.GetMsg(id)
        rtnMsg = rtnMsg.Replace("\n", vbNewLine)
        If rtnMsg.IndexOf("%") >= 0 Then
            rtnMsg = rtnMsg.Replace("%appname%", NomeProdotto)
        End If


        Return rtnMsg
    End Function

    Public Function SelectLanguage(ByVal langId As Int32) As Boolean
        Dim msgFileName As String
        Dim MsgPath As String = ""
        ' The comparison ignores case; any other name, including Nothing, selects the Cube-manager
        ' folder.
        If String.Compare(NomeProdotto, "Cube-link", True) = 0 Then
            MsgPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Obsato\Cube-link\Language\"
        Else
            MsgPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Obsato\Cube-manager\Language\"
        End If

        msgFileName = ""

        Select Case langId
            Case 0 ' Italian
                msgFileName = "Italiano.txt"
            Case 1 ' English
                msgFileName = "English.txt"
            ' Any id other than 0 or 1, such as 2, falls back to messaggi.ita.
            Case Else
                msgFileName = "messaggi.ita"
        End Select

        msgFileName = MsgPath & "\" & msgFileName

        SelectLanguage = msgLoaderInstance.LoadMessages(msgFileName)
    End Function

    Public Class MessageLoader
        Private msgStore As System.Collections.Generic.Dictionary(Of Integer, String)

        Public Sub New()
            msgStore = New System.Collections.Generic.Dictionary(Of Integer, String)
        End Sub

        Public Function GetMsg(ByVal id As Int32) As String
            Dim rtnMsg As String
            Try
                ' An id that is not loaded throws KeyNotFoundException, which becomes an empty
                ' string.
                rtnMsg = msgStore(id)
            Catch ex As Exception
                rtnMsg = ""
            End Try

            Return rtnMsg
        End Function

        Public Function LoadMessages(ByVal path As String) As Boolean
            Dim ln As String
            Dim id As Int32

            ' Clearing first means a failed load leaves the store empty or partly filled.
            Clear()
            Try
                Using sr As System.IO.StreamReader = New System.IO.StreamReader(path)
                While Not sr.EndOfStream

                    ln = sr.ReadLine()
                    Dim pp As Int32 = ln.IndexOf("=")
                    ' Lines without "=", or starting with it, are skipped. For "15751 = Chiudi",
                    ' pp is 6, Val("15751 ") gives 15751, and Mid from position 8 skips "=" and
                    ' one following character.
                    If pp > 0 Then
                        id = CInt(Val(Mid(ln, 1, pp)))
                        ln = Trim(Mid(ln, pp + 2))
                        ' Trim removes spaces but not tabs, so these loops strip leading and
                        ' trailing tabs mixed with spaces.
                        While ln.Length > 0
                            If ln.First = vbTab Then
                                ln = Trim(Mid(ln, 2))
                            Else
                                Exit While
                            End If
                        End While
                        While ln.Length > 0
                            If ln.Last = vbTab Then
                                ln = Trim(Mid(ln, 1, ln.Length - 1))
                            Else
                                Exit While
                            End If
                        End While
                        ' A duplicate id makes Add throw, so LoadMessages returns False with the
                        ' earlier lines kept.
                        msgStore.Add(id, ln)
                    End If
                End While
                End Using
            Catch ex As Exception
                Return False
            End Try



            Return True
        End Function

        Private Sub Clear()
            msgStore.Clear()
        End Sub
    End Class

End Module
