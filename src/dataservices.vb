Imports System.Data.SqlClient

Friend Class DataServices

    Dim m_cn As SqlConnection

    Public ReadOnly Property Connected() As Boolean
        Get
            Return (m_cn.State = ConnectionState.Open)
        End Get
    End Property

    Public Sub New()
        '====
        '==== pull the connection string from the registry
        '====

        m_cn = New SqlConnection
        ' The default value contains "ÿ", so a missing setting fails the check below and the user
        ' is prompted.
        Dim strConnectionString As String = _
            GetSetting(Application.ProductName, "Connection", "String", "ÿÿÿÿÿÿÿÿ")
        Dim bPrompted As Boolean

        '====
        '==== if the connection string is invalid, prompt the user to fix it.
        '====
        If (strConnectionString.IndexOfAny("ÿ".ToCharArray) >= 0) Then
            bPrompted = True
            strConnectionString = _
               InputBox("Connection string?", "Connection String", strConnectionString)
            ' An empty reply is not saved. Opening then fails, and the Catch block saves the
            ' template instead.
            If strConnectionString <> "" Then SaveSetting(Application.ProductName, "Connection", "String", strConnectionString)
        End If
        Try
            ' Open a data connection (even if we don't use it)
            m_cn.ConnectionString = strConnectionString
            m_cn.Open()
        Catch ex As Exception
            MsgBox("Connection string appears to be invalid")
            ' The saved template also contains "ÿ", so the next start prompts again with it as the
            ' editable default. A string saved earlier whose server cannot be reached now (a network
            ' error, class 20) is kept for the next start instead.
            If bPrompted Or Not (TypeOf ex Is SqlException AndAlso CType(ex, SqlException).Class >= 20) Then SaveSetting( _
                    Application.ProductName, _
                    "Connection", _
                    "String", _
                    "data source=ÿÿÿÿÿÿÿÿ\VSDOTNET;" & _
                    "initial catalog=dbWebLex;" & _
                    "integrated security=SSPI;" & _
                    "persist security info=False;" & _
                    "workstation id=ÿÿÿÿÿÿÿÿ;" & _
                    "packet size=4096")
        End Try
    End Sub

    Public Function WasIndexed(ByVal URL As String, ByVal ContentDate As Date) As Boolean

        Dim spWasIndexed As New SqlCommand("WasIndexed", m_cn)
        spWasIndexed.CommandType = CommandType.StoredProcedure

        ' Setup the parameters for this command
        spWasIndexed.Parameters.Add("@URL", URL)
        spWasIndexed.Parameters.Add("@ContentDate", ContentDate)

        ' The procedure must return a value CBool can convert; DBNull would throw.
        Return CBool(spWasIndexed.ExecuteScalar)

    End Function

    Public Sub IndexContent(ByVal strTitle As String, ByVal strURL As String, ByVal strContent As String)
        Dim bReplaceURL As Boolean = True
        Dim lTruncate As Long

        ' Content is sent in pieces of fewer than 8000 characters, split at spaces.
        If Len(strContent) < 8000 Then
            IndexWords(strTitle, strURL, strContent, bReplaceURL)
        Else
            Do
                ' This searches backward from character 8000. With a space at 7990, the piece is
                ' characters 1 to 7989 and the rest starts at 7991.
                lTruncate = InStrRev(strContent, " ", 8000)     ' Get the last space before n bytes
                ' If no spaces found, then just truncate at the n byte mark
                If (lTruncate = 0) Then
                    ' A spaceless remainder shorter than 8000 becomes one last piece. A longer one
                    ' is cut after character 7999, and character 8000 is dropped like a space.
                    lTruncate = Len(strContent) + 1
                    If (lTruncate > 8000) Then
                        lTruncate = 8000
                    End If
                End If
                ' Call the index words function on the first portion of the contents
                IndexWords(strTitle, strURL, Left(strContent, lTruncate - 1), bReplaceURL)
                ' Only the first piece is sent with bReplaceURL True.
                bReplaceURL = False
                ' Use the remainder of the string for the remaining iterations
                strContent = Mid(strContent, lTruncate + 1)
            Loop Until strContent = ""
            ' We already processed the last part up to a space boundary
            ' Call the function again to process what's left and assume
            ' That we have a space at the INSTRREV for the buffer size
            IndexWords(strTitle, strURL, strContent, bReplaceURL)
        End If
    End Sub

    '====
    '==== the IndexWords function is used to associate the contents
    '==== of a specified URL with the words located at that URL.
    '==== strURL should be connected to a row in the tblURLs
    '==== table, and the words in strWords should be added to the
    '==== tblWords table.
    '====
    Private Function IndexWords(ByVal strTitle As String, ByVal strURL As String, ByVal strContent As String, ByVal bReplaceURL As Boolean) As Boolean
        ' Any error is swallowed and returned as False, and IndexContent ignores the result.
        Try
            ' Strip special characters
            strContent = StripSpecialCharacters(strContent)

            Dim spIndexWords As New SqlCommand("Addwords", m_cn)
            spIndexWords.CommandType = CommandType.StoredProcedure

            spIndexWords.Parameters.Add("@Title", strTitle)
            spIndexWords.Parameters.Add("@URL", strURL)
            spIndexWords.Parameters.Add("@Words", strContent)
            spIndexWords.Parameters.Add("@ReplaceURL", bReplaceURL)

            spIndexWords.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function StripSpecialCharacters(ByVal strContent As String) As String
        ' These characters become spaces so the words around them stay apart, as in "a-b" to "a
        ' b".
        Dim vToSpace As String() = {vbTab, vbLf, vbCr, "&", "*", "+", _
                                    ",", ";", "-", ".", "/", "{", "}", "|", "~", "<", ">", ":", "=", "_"}
        ' These characters are deleted, so "don't" becomes "dont".
        Dim vToRemove As String() = {"!", _
                                    """", "#", "$", "%", "'", "(", ")", "[", _
                                    "]", "?", "@", "©", "^"}

        Dim i As Long
        For i = 0 To UBound(vToSpace)
            strContent = Replace(strContent, vToSpace(i), " ")
        Next
        For i = 0 To UBound(vToRemove)
            strContent = Replace(strContent, vToRemove(i), "")
        Next
        Return strContent
    End Function

End Class
