' Helpers over the shared rule table (GcRules, giNumberOfRules) and attribute table (gcAttributes,
' giNumberOfAttributes), plus the SQLite work database, the license file and the online version
' checks. The lookup functions scan the tables by name from the start and use the first match.
' GetDbResultField maps an attribute/value pair to its result column, and GetSqlQuery builds on it
' to turn a rule's lines into a WHERE clause. InitDatabaseAndConnectionWork sets gsDatabaseWork
' and ConnectionWork, which Decompress, CountCombinations and SaveRules then use.
' checkLicenseAndSetRights fills the shared ONELicense record, which checkKey and UpdateKey read
' after calling it, and Option Compare Text makes every string =, <, > and Select Case in this
' module ignore case.
Option Compare Text

Imports System.Data.SQLite
Imports System.IO
Imports System.Environment
Imports System.Net
Imports System.IO.Compression

Module Functions

    ''' <summary>
    ''' Collects the names of rules that have at least one line on the attribute. Exit For leaves
    ''' the rule after its first matching line, so a rule is added once even when several of its
    ''' lines use the attribute. With no rules the list is empty.
    ''' </summary>
    Public Function checkAttributeInRule(AttributeName As String) As List(Of String)
        Dim ListRules As New List(Of String)()

        If giNumberOfRules > 0 Then
            Dim ruleIdx As Integer = 0
            Dim ruleLineIdx As Integer = 0

            For ruleIdx = 0 To giNumberOfRules - 1
                If GcRules(ruleIdx).NumberOfRuleLines > 0 Then
                    For ruleLineIdx = 0 To GcRules(ruleIdx).NumberOfRuleLines - 1
                        If GcRules(ruleIdx)(ruleLineIdx).AttributeName = AttributeName Then
                            ListRules.Add(GcRules(ruleIdx).RuleName)
                            Exit For
                        End If
                    Next
                End If
            Next
        End If
        Return ListRules
    End Function

    ''' <summary>
    ''' Works like checkAttributeInRule, but a line matches only when both its attribute and its
    ''' value name are equal to the arguments, ignoring case.
    ''' </summary>
    Public Function checkValueInRule(AttributeName As String, ValueName As String) As List(Of String)
        Dim ListRules As New List(Of String)()

        If giNumberOfRules > 0 Then
            Dim ruleIdx As Integer = 0
            Dim ruleLineIdx As Integer = 0

            For ruleIdx = 0 To giNumberOfRules - 1
                If GcRules(ruleIdx).NumberOfRuleLines > 0 Then
                    For ruleLineIdx = 0 To GcRules(ruleIdx).NumberOfRuleLines - 1
                        If GcRules(ruleIdx)(ruleLineIdx).AttributeName = AttributeName And GcRules(ruleIdx)(ruleLineIdx).ValueName = ValueName Then
                            ListRules.Add(GcRules(ruleIdx).RuleName)
                            Exit For
                        End If
                    Next
                End If
            Next
        End If
        Return ListRules
    End Function

    ''' <summary>
    ''' Returns the zero-based position of the first attribute with this name, or -1 when the table
    ''' is empty or no name matches.
    ''' </summary>
    Public Function GetAttributeIndexByAttributeName(AttributeName As String) As Integer
        Dim ClassIndex As Integer = 0
        If giNumberOfAttributes = 0 Then Return -1 'No classes
        For ClassIndex = 0 To giNumberOfAttributes - 1
            If gcAttributes(ClassIndex).AttributeName = AttributeName Then
                Return ClassIndex
            End If
        Next
        Return -1

    End Function

    Public Function GetRuleDefinitionIndexByRuleName(RuleName As String) As Integer
        Dim ClassIndex As Integer = 0
        If giNumberOfRules = 0 Then Return -1 'No Rules
        For ClassIndex = 0 To giNumberOfRules - 1
            If GcRules(ClassIndex).RuleName = RuleName Then
                Return ClassIndex
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Same search and result as GetAttributeIndexByAttributeName.
    ''' </summary>
    Public Function GetClassIndex(sName As String) As Integer
        Dim ClassIndex As Integer = 0
        If giNumberOfAttributes = 0 Then Return -1 'No classes
        For ClassIndex = 0 To giNumberOfAttributes - 1
            If gcAttributes(ClassIndex).AttributeName = sName Then
                Return ClassIndex
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' An attribute's own column in the work database is "Attribute_" plus its zero-based position,
    ''' so the third attribute gives "Attribute_2". When no attribute matches, the result is an
    ''' empty string.
    ''' </summary>
    Public Function GetDbAttributeName(attributeName As String) As String
        Dim iIndex As Integer
        Dim dbText As String
        dbText = ""
        For iIndex = 0 To giNumberOfAttributes - 1
            If gcAttributes(iIndex).AttributeName = attributeName Then
                dbText = "Attribute_" & iIndex.ToString()
                Exit For
            End If
        Next
        Return dbText

    End Function

    ''' <summary>
    ''' Every value of every attribute has its own column "E&lt;n&gt;", numbered consecutively
    ''' across attributes in table order. The first loop adds up the value counts of all attributes
    ''' before the matching one, and the second loop adds the value's position within it. Example:
    ''' attributes with 3 and 4 values; the second value of the second attribute gives 3 + 1 = "E4".
    ''' The result is "" for an unknown attribute and "ERROR" for an unknown value.
    ''' </summary>
    Public Function GetDbResultField(AttributeName As String, ValueName As String) As String
        Dim iGlbIndex As Integer = 0
        Dim iClassIndex As Integer = 0
        Dim iValueIndex As Integer = 0
        Dim bFound As Boolean = False
        For iClassIndex = 0 To giNumberOfAttributes - 1
            If gcAttributes(iClassIndex).AttributeName = AttributeName Then
                iValueIndex = iClassIndex
                bFound = True
                Exit For
            End If
            ' This line runs only for attributes before the match, because Exit For skips it for
            ' the matching one.
            iGlbIndex += gcAttributes(iClassIndex).NumberOfValues
        Next
        If bFound = False Then Return ""

        bFound = False
        For iIndex = 0 To gcAttributes(iValueIndex).NumberOfValues - 1
            If gcAttributes(iValueIndex)(iIndex).ValueName = ValueName Then
                bFound = True
                Exit For
            End If
            iGlbIndex += 1
        Next

        If bFound = False Then Return "ERROR"

        Return "E" & iGlbIndex.ToString
    End Function

    ''' <summary>
    ''' Builds a readable form of the rule. Each line adds its brackets, the attribute and value
    ''' between # signs, the operator and the connector word, and Trim drops the trailing space.
    ''' Example: "(", Color, "=", Red, ")", "UND" gives "( #Color# = #Red# ) UND".
    ''' </summary>
    Public Function GenerateSqlText(ruleId As Integer) As String
        Dim rl As ClassRuleLines
        Dim sRule As String = ""

        For idx = 0 To GcRules(ruleId).NumberOfRuleLines - 1
            rl = GcRules(ruleId)(idx)

            sRule = String.Format("{0}{1} #{2}# {3} #{4}# {5} {6} ", sRule, rl.OpenBracket, rl.AttributeName, rl.CompareOP, rl.ValueName, rl.ClosedBracket, rl.AndOrOP)
            rl = Nothing

        Next
        Return Trim(sRule)
    End Function

    ''' <summary>
    ''' Turns each line of rule ruleId into a condition on the E&lt;n&gt; columns and copies the
    ''' line's brackets around it. "=" needs the value's column to be 1, "&lt;&gt;" needs it to be
    ''' null, and the range operators null-test every value outside the range. Lines are joined by
    ''' the connector words mapped to AND or OR. An operator other than these six adds no condition,
    ''' but its connector is still appended.
    ''' </summary>
    Public Function GetSqlQuery(ruleId As Integer) As String
        Dim rl As ClassRuleLines
        Dim iClassIndex As Integer
        Dim iAIndex As Integer
        Dim dbText As String
        Dim sRule As String = ""
        sRule = " WHERE "

        For idx = 0 To GcRules(ruleId).NumberOfRuleLines - 1
            rl = GcRules(ruleId)(idx)
            dbText = GetDbResultField(rl.AttributeName, rl.ValueName)

            Select Case rl.CompareOP
                Case "="
                    sRule += rl.OpenBracket & dbText & " = 1 " & rl.ClosedBracket

                Case "<>"
                    sRule += rl.OpenBracket & dbText & " is null " & rl.ClosedBracket

                ' A range is written as "every value outside the range is null". Example: values
                ' 3, 5 and 7 with "> 5" give "(E(3) is null AND E(5) is null)". If no value falls
                ' outside the range, the condition is "(1 = 1 )", always true.
                Case ">"

                    ' The line's attribute and value must exist in gcAttributes, because
                    ' GetClassIndex returns -1 for an unknown name.
                    iClassIndex = GetClassIndex(rl.AttributeName)
                    iAIndex = gcAttributes(iClassIndex).getValueIndex(rl.ValueName)
                    Dim attText As String = rl.ValueName
                    Dim vNumber As Double = Val(attText)
                    Dim IsNumeric As Boolean
                    Dim cmpText As String = ""

                    ' The bound counts as numeric only when Val's result prints back as exactly
                    ' the trimmed text. "5" passes, but "05" prints back as "5" and "5 kg" as 5,
                    ' so both are compared as text.
                    If vNumber.ToString() = Trim(attText) Then
                        IsNumeric = True
                    Else
                        IsNumeric = False
                    End If
                    sRule += rl.OpenBracket & "("
                    For idx1 = 0 To gcAttributes(iClassIndex).NumberOfValues - 1
                        If IsNumeric = True Then
                            If Val(gcAttributes(iClassIndex)(idx1).ValueName) <= Val(attText) Then
                                ' The first term gets no "AND ". It is recognised by the clause
                                ' still ending in the "(" just opened.
                                If Not sRule.EndsWith("(") Then sRule += "AND "
                                sRule += String.Format("{0} is null ", GetDbResultField(rl.AttributeName, gcAttributes(iClassIndex)(idx1).ValueName))
                            End If
                        Else
                            ' For a text bound, values are ordered by case-insensitive text
                            ' comparison, so "b" <= "B" is true here.
                            If gcAttributes(iClassIndex)(idx1).ValueName <= attText Then
                                If Not sRule.EndsWith("(") Then sRule += "AND "
                                sRule += String.Format("{0} is null ", GetDbResultField(rl.AttributeName, gcAttributes(iClassIndex)(idx1).ValueName))
                            End If

                        End If
                    Next
                    ' When no value lies outside the range, "1 = 1 " fills the parentheses so the
                    ' SQL stays valid.
                    sRule += If(sRule.EndsWith("("), "1 = 1 ", "") & ")" & rl.ClosedBracket

                ' For "<", values at or above the bound are excluded. Example: values 3, 5 and 7
                ' with "< 5" null-test the columns of 5 and 7. The loop runs from 1 and reads idx1
                ' - 1, so it visits the same values as a loop from 0.
                Case "<"
                    iClassIndex = GetClassIndex(rl.AttributeName)
                    iAIndex = gcAttributes(iClassIndex).getValueIndex(rl.ValueName)
                    Dim attText As String = rl.ValueName
                    Dim vNumber As Double = Val(attText)
                    Dim IsNumeric As Boolean
                    Dim cmpText As String = ""

                    If vNumber.ToString() = Trim(attText) Then
                        IsNumeric = True
                    Else
                        IsNumeric = False
                    End If
                    sRule += rl.OpenBracket & "("
                    For idx1 = 1 To gcAttributes(iClassIndex).NumberOfValues
                        If IsNumeric = True Then
                            If Val(gcAttributes(iClassIndex)(idx1 - 1).ValueName) >= Val(attText) Then
                                If Not sRule.EndsWith("(") Then sRule += "AND "
                                sRule = String.Format("{0}{1} is null ", sRule, GetDbResultField(rl.AttributeName, gcAttributes(iClassIndex)(idx1 - 1).ValueName))
                            End If
                        Else
                            If gcAttributes(iClassIndex)(idx1 - 1).ValueName >= attText Then
                                If Not sRule.EndsWith("(") Then sRule += "AND "
                                sRule = String.Format("{0}{1} is null ", sRule, GetDbResultField(rl.AttributeName, gcAttributes(iClassIndex)(idx1 - 1).ValueName))
                            End If
                        End If
                    Next
                    sRule += If(sRule.EndsWith("("), "1 = 1 ", "") & ")" & rl.ClosedBracket

                ' For "<=", only values strictly above the bound are null-tested. Values 3, 5 and
                ' 7 with "<= 5" test just the column of 7.
                Case "<="
                    iClassIndex = GetClassIndex(rl.AttributeName)
                    iAIndex = gcAttributes(iClassIndex).getValueIndex(rl.ValueName)
                    Dim attText As String = rl.ValueName
                    Dim vNumber As Double = Val(attText)
                    Dim IsNumeric As Boolean
                    Dim cmpText As String = ""

                    If vNumber.ToString() = Trim(attText) Then
                        IsNumeric = True
                    Else
                        IsNumeric = False
                    End If

                    sRule += rl.OpenBracket & "("
                    For idx1 = 1 To gcAttributes(iClassIndex).NumberOfValues
                        If IsNumeric = True Then
                            If Val(gcAttributes(iClassIndex)(idx1 - 1).ValueName) > Val(attText) Then
                                If Not sRule.EndsWith("(") Then sRule += "AND "
                                sRule = String.Format("{0}{1} is null ", sRule, GetDbResultField(rl.AttributeName, gcAttributes(iClassIndex)(idx1 - 1).ValueName))
                            End If
                        Else
                            If gcAttributes(iClassIndex)(idx1 - 1).ValueName > attText Then
                                If Not sRule.EndsWith("(") Then sRule += "AND "
                                sRule = String.Format("{0}{1} is null ", sRule, GetDbResultField(rl.AttributeName, gcAttributes(iClassIndex)(idx1 - 1).ValueName))
                            End If

                        End If
                    Next
                    sRule += If(sRule.EndsWith("("), "1 = 1 ", "") & ")" & rl.ClosedBracket

                ' For ">=", only values strictly below the bound are null-tested. Values 3, 5 and
                ' 7 with ">= 5" test just the column of 3.
                Case ">="
                    iClassIndex = GetClassIndex(rl.AttributeName)
                    iAIndex = gcAttributes(iClassIndex).getValueIndex(rl.ValueName)
                    Dim attText As String = rl.ValueName
                    Dim vNumber As Double = Val(attText)
                    Dim IsNumeric As Boolean
                    Dim cmpText As String = ""

                    If vNumber.ToString() = Trim(attText) Then
                        IsNumeric = True
                    Else
                        IsNumeric = False
                    End If
                    sRule += rl.OpenBracket & "("
                    For idx1 = 0 To gcAttributes(iClassIndex).NumberOfValues - 1
                        If IsNumeric = True Then
                            If Val(gcAttributes(iClassIndex)(idx1).ValueName) < Val(attText) Then
                                If Not sRule.EndsWith("(") Then sRule += "AND "
                                sRule = String.Format("{0}{1} is null ", sRule, GetDbResultField(rl.AttributeName, gcAttributes(iClassIndex)(idx1).ValueName))
                            End If
                        Else
                            If gcAttributes(iClassIndex)(idx1).ValueName < attText Then
                                If Not sRule.EndsWith("(") Then sRule += "AND "
                                sRule = String.Format("{0}{1} is null ", sRule, GetDbResultField(rl.AttributeName, gcAttributes(iClassIndex)(idx1).ValueName))

                            End If

                        End If
                    Next
                    sRule += If(sRule.EndsWith("("), "1 = 1 ", "") & ")" & rl.ClosedBracket
            End Select

            ' The connector words UND and ODER become AND and OR. An empty connector ends the
            ' rule, and any other word adds no joiner.
            Select Case rl.AndOrOP
                Case "UND"
                    sRule += " AND "
                Case "ODER"
                    sRule += " OR "
                Case ""
            End Select
            rl = Nothing

        Next
        ' Example: a single line "Color = Red", with Red in column E4 and an empty connector,
        ' returns " WHERE E4 = 1 ".
        Return sRule

    End Function

    ''' <summary>
    ''' Provides a random number between two values
    ''' </summary>
    ''' <param name="firstValue">Smallest found</param>
    ''' <param name="secondValue">One higher than highest value that should be found</param>
    Public Function GetRandomNum(firstValue As Integer, secondValue As Integer) As Integer

        ' Random.Next excludes its upper bound, so adding one makes secondValue itself a possible
        ' result. The result therefore lies from firstValue to secondValue, both included.
        Return myRandom.Next(firstValue, secondValue + 1)

    End Function

    ''' <summary>
    ''' Points the user file at the Documents folder and clears the user file names. It then deletes
    ''' the previous work database file, if any, and opens a new database file under a free name.
    ''' The ONE folder in the temp path must already exist, which prepareWorkFolder provides.
    ''' </summary>
    Public Sub InitDatabaseAndConnectionWork()
        gsFilePathUser = GetFolderPath(SpecialFolder.MyDocuments) + "\"
        gsFileNameUser = ""
        gsDatabaseUser = ""

        If gsDatabaseWork <> "" Then
            If File.Exists(gsDatabaseWork) Then File.Delete(gsDatabaseWork)
        End If

        gsFilePathWork = IO.Path.GetTempPath() + "ONE\"
        ' "hh" is the 12-hour clock, so two runs twelve hours apart can produce the same name. The
        ' loop below resolves any clash that exists on disk.
        gsFileNameWork = Date.Now.ToString("yyyyMMddhhmmss") + "_qbONE.qon"
        Dim sFound As Boolean = False
        Dim idx As Integer = 0
        Do
            If File.Exists(gsFilePathWork + gsFileNameWork) Then
                idx += 1
                ' On a clash, the name is rebuilt from the current time plus a counter, giving
                ' "<timestamp>_1_qbONE.qon", then _2, and so on, until no file has that name.
                gsFileNameWork = String.Format("{0:yyyyMMddhhmmss}_{1}_qbONE.qon", Date.Now, idx)
            Else
                gsDatabaseWork = gsFilePathWork + gsFileNameWork
                sFound = True
            End If
        Loop Until sFound = True
        ConnectionWork = New SQLiteConnection()

        ' The path is wrapped in double quotes inside the connection string, so characters such as
        ' ';' or spaces stay part of the value.
        ConnectionWork.ConnectionString = String.Format("Data Source={0}{1}{0};", ControlChars.Quote, gsDatabaseWork)
        ConnectionWork.Open()
    End Sub

    ''' <summary>
    ''' GZip-compresses the whole source file into saveFileName, overwriting any existing file. The
    ''' compressor's Using block ends first, so its remaining data is flushed before the output file
    ''' closes.
    ''' </summary>
    Public Sub Compress(fileToCompress As FileInfo, saveFileName As String)
        Using CurrentFile As FileStream = fileToCompress.OpenRead()
            Using CompressedFile As FileStream = File.Create(saveFileName)
                Using Compressor As New GZipStream(CompressedFile, CompressionMode.Compress)
                    CurrentFile.CopyTo(Compressor)
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Always writes the decompressed data to the current gsDatabaseWork path, replacing that
    ''' file's contents. InitDatabaseAndConnectionWork must therefore have set the path first.
    ''' </summary>
    Public Sub Decompress(fileToDecompress As FileInfo)
        Using CurrentFile As FileStream = fileToDecompress.OpenRead()
            Dim curentFileName = fileToDecompress.FullName
            Dim newFileName As String = gsDatabaseWork
            Using decompressedFile As FileStream = File.Create(newFileName)
                Using decompressor As GZipStream = New GZipStream(CurrentFile, CompressionMode.Decompress)
                    decompressor.CopyTo(decompressedFile)
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Stores the RESULT row count and the count of rows with MARK = 1 in the two globals. Each
    ''' count query returns one row, so each loop assigns once.
    ''' </summary>
    Public Sub CountCombinations()
        Dim commandWork As New SQLiteCommand(ConnectionWork)
        Dim readerWork As SQLiteDataReader

        readerWork = New SQLiteCommand("SELECT count(ID) FROM RESULT", ConnectionWork).ExecuteReader()
        While readerWork.Read()
            giNumberOfCombinations = CInt(readerWork(0).ToString())
        End While
        readerWork.Close()

        readerWork = New SQLiteCommand("SELECT count(ID) AS UCNT FROM RESULT WHERE MARK = 1", ConnectionWork).ExecuteReader()
        While readerWork.Read()
            giNumberOfUndefCombinbations = CInt(readerWork(0).ToString())
        End While
        readerWork.Close()

    End Sub

    ''' <summary>
    ''' Rebuilds the Rules table from the rules grid on every call: the table is dropped and
    ''' recreated, then each grid row is inserted with its 1-based row position as RuleID. Column 1
    ''' reading "Markiere" gives ActionID 1, and any other text gives 2. Because Name is the primary
    ''' key, two grid rows with the same name make the second insert throw.
    ''' </summary>
    Public Sub SaveRules()
        Dim action As Integer
        Dim info As String
        Dim Actions As String = ""
        Dim command As New SQLiteCommand(ConnectionWork)
        command.CommandText = String.Format("DROP TABLE IF EXISTS Rules")
        command.ExecuteNonQuery()
        command.CommandText = "CREATE TABLE Rules (RuleID integer, Name varchar(100) not null primary key, ActionID integer, Info varchar(255))"
        command.ExecuteNonQuery()
        For idx As Integer = 0 To FrmMain.dataGridViewRules.RowCount - 1
            If FrmMain.dataGridViewRules.Rows(idx).Cells(1).Value.ToString() = "Markiere" Then
                action = 1
            Else
                action = 2
            End If
            If FrmMain.dataGridViewRules.Rows(idx).Cells(2).Value Is Nothing Then
                info = ""
            Else
                info = FrmMain.dataGridViewRules.Rows(idx).Cells(2).Value.ToString()
            End If
            Actions = FrmMain.dataGridViewRules.Rows(idx).Cells(0).Value.ToString()
            command.CommandText = "INSERT INTO Rules (RuleID,Name,ActionID,Info) values (@RuleID,@Name,@ActionID,@Info)"
            ' The same command object serves every row, so the previous row's parameters are
            ' cleared before new ones are added under the same names.
            command.Parameters.Clear()
            command.Parameters.AddWithValue("@RuleID", idx + 1)
            command.Parameters.AddWithValue("@Name", Actions)
            command.Parameters.AddWithValue("@ActionID", action)
            command.Parameters.AddWithValue("@Info", info)
            command.ExecuteNonQuery()
        Next
        giAppInfo += 1
    End Sub
    Public Sub SaveWork(subDbname As String)

    End Sub

    ''' <summary>
    ''' Leaves an empty ONE folder in the temp path: it is created if missing, otherwise deleted
    ''' with its contents and created again. If deletion fails, for example because a file inside is
    ''' open, the exception is swallowed and the folder keeps whatever was left.
    ''' </summary>
    Public Sub prepareWorkFolder()
        If Not IO.Directory.Exists(IO.Path.GetTempPath() & "ONE") Then
            IO.Directory.CreateDirectory(IO.Path.GetTempPath() & "ONE")
        Else
            Try
                My.Computer.FileSystem.DeleteDirectory(IO.Path.GetTempPath() & "ONE", FileIO.DeleteDirectoryOption.DeleteAllContents)
                IO.Directory.CreateDirectory(IO.Path.GetTempPath() & "ONE")
            Catch
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Application.UserAppDataPath ends in a version folder, so cutting off the last segment keeps
    ''' the license file in the product folder for every version. Returns the file's whole text, or
    ''' "" when the file does not exist.
    ''' </summary>
    Public Function readLicenseKey() As String
        Dim LicenseFileName As String = ""
        Dim lKey As String = ""
        LicenseFileName = Application.UserAppDataPath.Substring(0, Application.UserAppDataPath.LastIndexOf(IO.Path.DirectorySeparatorChar)) + "\License_" & Application.ProductName & ".lic"
        If Not File.Exists(LicenseFileName) Then
            lKey = ""
        Else
            Dim fiLicense As New FileInfo(LicenseFileName)
            Using fsLicense As FileStream = fiLicense.Open(FileMode.Open, FileAccess.Read)
                Using srLicense As New StreamReader(fsLicense)
                    lKey = srLicense.ReadToEnd()
                    srLicense.Close()
                End Using
                fsLicense.Close()
            End Using
        End If
        Return lKey
    End Function

    ''' <summary>
    ''' The old file is deleted first because FileMode.OpenOrCreate does not truncate, so a shorter
    ''' key would otherwise keep the old key's trailing characters. Any error shows a message box
    ''' instead of throwing.
    ''' </summary>
    Public Sub writeLicenseKey(LicenseKey As String)
        Dim LicenseFileName As String = ""
        LicenseFileName = Application.UserAppDataPath.Substring(0, Application.UserAppDataPath.LastIndexOf(IO.Path.DirectorySeparatorChar)) + "\License_" & Application.ProductName & ".lic"

        Try
            Dim fiLicense As New FileInfo(LicenseFileName)
            If (fiLicense.Exists) Then
                fiLicense.Delete()
            End If
            Using fsLicense As New FileStream(LicenseFileName, FileMode.OpenOrCreate, FileAccess.Write)
                Using swLicense As New StreamWriter(fsLicense)
                    swLicense.Write(LicenseKey)
                    swLicense.Close()
                End Using
                fsLicense.Close()
            End Using
        Catch
            MsgBox("Fehler beim Abspeichern Ihres Lizenzschlüssels. Bitte wenden Sie sich ggf. an den Support.", MsgBoxStyle.OkOnly, "Hinweis")
        End Try

    End Sub

    ''' <summary>
    ''' Converts the text through the ASCII encoding, which replaces every non-ASCII character with
    ''' "?". For example, "Schlüssel" becomes "Schl?ssel".
    ''' </summary>
    Public Function UnicodeToAscii(ByVal unicodeString As String) As String
        Dim ascii As System.Text.Encoding = System.Text.Encoding.ASCII
        Dim Unicode As System.Text.Encoding = System.Text.Encoding.Unicode
        ' convert from unicode to ascii
        Dim unicodeBytes As Byte() = Unicode.GetBytes(unicodeString)
        Dim asciiBytes As Byte() = System.Text.Encoding.Convert(Unicode, ascii, unicodeBytes)

        ' convert from ascii to Char[]
        Dim asciiChars As Char() = New Char(ascii.GetCharCount(asciiBytes, 0, asciiBytes.Length) - 1) {}
        ascii.GetChars(asciiBytes, 0, asciiBytes.Length, asciiChars, 0)
        Dim asciiString As String = New String(asciiChars)
        Return asciiString
    End Function


    ''' <summary>
    ''' Uses the given key, or the stored key when the argument is empty. An empty key sets lite
    ''' defaults and returns -1. Otherwise the key and the trimmed Str(giLicenseDateVal) go to
    ''' KeyCheck, and the returned code decides the fields. "0" returns -1, "1", "3", "4" and "5"
    ''' give lite mode with KeyExpired, "2" gives full mode with KeyExpired, and any other code is
    ''' parsed as a full license. UpdateKey treats -1 as a rejected key.
    ''' </summary>
    Public Function checkLicenseAndSetRights(Optional sLicenseKey As String = "") As Integer
        Dim lkey As String
        Dim strReturnValue As String
        Dim sCode As String
        lkey = ""
        strReturnValue = ""
        If sLicenseKey = "" Then
            lkey = readLicenseKey()
        Else
            lkey = sLicenseKey
        End If

        If lkey = "" Then
            With ONELicense
                .Key = ""
                .LiteMode = True
                .KeyExpired = False
                .CustomerType = -1
                .LicenseType = -1
                .LicDurDate = ""
                .licDurDays = ""
                .ClientNr = ""
            End With
            Return -1
        End If
        KeyCheck.setProductName("ONE")
        ' Str puts a leading space before a non-negative number, so Trim is needed before the
        ' value is appended to the key.
        strReturnValue = UnicodeToAscii(KeyCheck.checkLicense(lkey & Str(giLicenseDateVal).Trim))

        sCode = strReturnValue
        Select Case sCode
            Case "0"
                With ONELicense
                    .LiteMode = True
                    .KeyExpired = False
                    .CustomerType = -1
                    .LicenseType = -1
                    .LicDurDate = ""
                    .licDurDays = ""
                    .ClientNr = ""
                End With
                Return -1
            Case "1", "3" 'Lizenz abgelaufen, bliebe die Lite-Version
                With ONELicense
                    .LiteMode = True
                    .KeyExpired = True
                    .CustomerType = -1
                    .LicenseType = 0
                    .LicDurDate = ""
                    .licDurDays = ""
                    ' ClientNr is the five characters starting at position 20 of the key, so any
                    ' key shorter than 25 characters makes Substring throw here.
                    .ClientNr = lkey.Substring(20, 5)
                End With
                FrmMain.Text = "torlemexONE"
                Return 0
            Case "2" 'abgelaufene Lizenz – kann erneuert werden
                With ONELicense
                    .LiteMode = False
                    .KeyExpired = True
                    .CustomerType = -1
                    .LicenseType = 0
                    .LicDurDate = ""
                    .licDurDays = ""
                    .ClientNr = lkey.Substring(20, 5)
                End With
                FrmMain.Text = "torlemexONE"
                writeLicenseKey(lkey)
                Return 0
            Case "4", "5"
                With ONELicense
                    .LiteMode = True
                    .KeyExpired = True
                    .CustomerType = -1
                    .LicenseType = 1
                    .LicDurDate = ""
                    .licDurDays = ""
                    .ClientNr = lkey.Substring(20, 5)
                End With
                Return 0
        End Select
        ' Any other code is read by position: characters 0 to 7 become LicDurDate, character 8
        ' LicenseType, character 9 CustomerType, and the last four licDurDays. Val turns a
        ' non-digit into 0, and a code shorter than 10 characters makes Substring throw.
        With ONELicense
            .LiteMode = False
            .KeyExpired = False
            .CustomerType = CInt(Val(strReturnValue.Substring(9, 1)))
            .LicenseType = CInt(Val(strReturnValue.Substring(8, 1)))
            .LicDurDate = strReturnValue.Substring(0, 8)
            .licDurDays = Right(strReturnValue, 4)
            .ClientNr = lkey.Substring(20, 5)
        End With

        FrmMain.Text = "torlemexONE"

        ' Saving the checked key makes a key entered through UpdateKey the stored key for later
        ' checks.
        writeLicenseKey(lkey)

        Return 0
    End Function
    ''' <summary>
    ''' Checks the stored key, and in lite mode shows the activation dialog modally. The result
    ''' depends on ONELicense.LiteMode as the dialog leaves it after closing.
    ''' </summary>
    Public Function checkKey() As Boolean

        Dim LicenseFileName As String = ""
        Dim valKey As Boolean = False

        LicenseFileName = Application.UserAppDataPath.Substring(0, Application.UserAppDataPath.LastIndexOf(IO.Path.DirectorySeparatorChar)) + "\License_" & Application.ProductName & ".lic"

        checkLicenseAndSetRights()
        If ONELicense.LiteMode = True Then
            Dim frmActivation As New frmLicense
            frmActivation.ShowDialog(FrmMain)

            If ONELicense.LiteMode Then
                valKey = False
            Else
                valKey = True
            End If
        Else
            valKey = True
        End If

        Return valKey
    End Function

    ''' <summary>
    ''' Returns "" when the remote version text is empty or equals Application.ProductVersion, the
    ''' remote text otherwise, and "ERR" on any exception. The comparison is exact apart from case,
    ''' so a trailing line break in the downloaded text counts as a different version.
    ''' </summary>
    Public Function checkForUpdate() As String
        Dim versInfo As String
        Try
            Dim wcClient As WebClient = New WebClient()
            versInfo = wcClient.DownloadString("http://www.pelvoza.example/ONE/Version.txt")


            If versInfo = "" Then
                Return ""
            ElseIf versInfo = Application.ProductVersion Then
                Return ""
            Else
                Return versInfo
            End If

        Catch ex As Exception
            Return "ERR"

        End Try
    End Function

    Public Function checkVersionInformation() As String
        Dim versInfo As String
        Try
            Dim wcClient As WebClient = New WebClient()
            versInfo = wcClient.DownloadString("http://www.pelvoza.example/ONE/Versionshinweise.txt")


            If versInfo = "" Then
                Return ""
            Else
                ' The release notes use "|" as the line separator, and each one becomes a line
                ' break for display.
                versInfo = versInfo.Replace("|", Environment.NewLine)

                Return versInfo
            End If

        Catch ex As Exception
            Return ""

        End Try
    End Function

    Public Function UpdateKey() As Boolean

        Dim valKey As Boolean = False
        ' Cancel or an empty entry yields "", which makes checkLicenseAndSetRights fall back to
        ' the stored key file rather than reject the input.
        Dim lKey As String = InputBox("Bitte geben Sie den Lizenzschlüssel ein.", "Freischaltung ONE")
        If checkLicenseAndSetRights(lKey) <> -1 Then
            If ONELicense.LiteMode = False Then
                MsgBox("Herzlichen Dank! Ihre Lizenz wurde erfolgreich aktiviert.", MsgBoxStyle.Information, "Aktivierung Ihrer Lizenz")
                valKey = True
            Else
                MsgBox("Der eingegebene Lizenzschlüssel ist nicht mehr gültig!", MsgBoxStyle.Exclamation, "Lizenzschlüssel nicht mehr gültig")
            End If
        Else
            MsgBox("Der eingegebene Lizenzschlüssel ist nicht gültig!", MsgBoxStyle.Exclamation, "Ungültiger Lizenzschlüssel")
        End If
        Return valKey
    End Function
    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a SQL string literal, turning it's
    ''' into it''s.
    ''' </summary>
    Public Function sql(Value As String) As String
        Return Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' The function name serves as the result variable. It counts up from iStart until no rule is
    ''' named "Aktion &lt;n&gt;"; with "Aktion 3" and "Aktion 4" taken, iStart 3 returns 5. The loop
    ''' ends because the rule table is finite.
    ''' </summary>
    Public Function GenerateUniqueRuleNr(iStart As Integer) As Integer
        'unter iStart angegebene Regelnummer wurde benötigt, also Initialisierung wenn Aufruf
        GenerateUniqueRuleNr = iStart
        Dim isUnique As Boolean = False
        Do
            If CheckRuleNameIsUnique("Aktion " & GenerateUniqueRuleNr.ToString()) = True Then
                isUnique = True
            Else
                GenerateUniqueRuleNr += 1
            End If

        Loop Until isUnique = True

    End Function

    ''' <summary>
    ''' Names compare without regard to case, so "aktion 1" clashes with "Aktion 1".
    ''' </summary>
    Public Function CheckRuleNameIsUnique(sName As String) As Boolean

        Dim RuleIndex As Integer = 0
        If giNumberOfRules = 0 Then Return True 'No Classes so yes it's unique
        For RuleIndex = 0 To giNumberOfRules - 1
            If GcRules(RuleIndex).RuleName = sName Then
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Sets the grid's protected DoubleBuffered property, so that the result table repaints without
    ''' flicker.
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Sub DoubleBuffered(grid As DataGridView, setting As Boolean)
        ' The Extension attribute allows the call to be written as grid.DoubleBuffered(True).
        ' NonPublic with Instance is needed to reach the protected property that DataGridView
        ' inherits from Control.
        GetType(DataGridView).GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(grid, setting, Nothing)
    End Sub
End Module
