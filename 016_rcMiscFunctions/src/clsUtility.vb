''' <summary>
''' Holds the string, file and folder helpers used to name parts and CNC sheets, compare file dates,
''' trim and pad text and give typed defaults for null values, and registers them for COM under the
''' ProgId shown. GenPartName is the one stateful path: it copies its arguments into the class
''' fields and then calls GetNameSection once per key code, which reads those fields back, so the
''' fields keep the values of the last GenPartName call. Several helpers build on one another:
''' ScanShapeDoneFolder names folders with StripExt, StripExtension finishes with
''' GetPartNameFromPath, Paddit trims with AllTrim and HasSpecialCharacters tests each character
''' with IsValidChar. ScanShapeDoneFolder, DoesExist and KillFile all use the VB Dir function, whose
''' listing state is shared, so any Dir call with a pattern restarts a listing already in progress.
''' </summary>
<System.Runtime.InteropServices.ProgId("clsUtility_NET.clsUtility")> Public Class clsUtility

    ''' <summary>
    ''' Six strings in primary and secondary pairs; TemplateCheck hands back a default instance, in
    ''' which every field is Nothing.
    ''' </summary>
    Public Structure TemplatePartdata
        Dim PrimKNWFile As String
        Dim SecKNWFile As String
        Dim PrimPost As String
        Dim SecPost As String
        Dim PrimDOIT As String
        Dim SecDOIT As String
    End Structure

    ''' <summary>
    ''' VB allows several names to share one value, so each alias on a line selects the same
    ''' CheckNull branch as the first four names: 1 string, 2 number, 3 date, 4 boolean.
    ''' </summary>
    Public Enum nVarType
        vrstring = 1
        vrInteger = 2
        vrDate = 3
        vrBoolean = 4
        vbString = 1 : cTypeString = 1 : nvString = 1 : mStr = 1 : iString = 1 : vtString = 1 : vString = 1 : nVariant_String_Type = 1 : e_string = 1
        vbNumber = 2 : cTypeLong = 2 : NumericType = 2 : nvNumber = 2 : iByte = 2 : nvLong = 2
        nVariant_Date_Type = 3
        nvBoolean = 4 : nvLogical = 4 : iBol = 4 : vtBoolean = 4
    End Enum

    ''' <summary>
    ''' GenPartName writes these fields and GetNameSection reads them, so they must be set by
    ''' GenPartName before any section lookup.
    ''' </summary>
    Dim sPartName As String, sPartNum As String, sMaterial As String, sXDim As String, sYDim As String

    Dim sZDim As String, sQty As String, sLabel1 As String, sLabel2 As String, sLabel3 As String

    Dim sLabel4 As String, sLabel5 As String, sJobName As String

    Dim sFolderPath As String

    Private Function GetGUID() As String
        Return System.Guid.NewGuid().ToString()
    End Function

    Public Function ReturnFolderPath() As String

        sFolderPath = ""

        ReturnFolderPath = sFolderPath

    End Function

    ''' <summary>
    ''' Returns the text inside the quotes only when both the first and last characters are double
    ''' quotes; an unquoted string gives "" rather than the input, e.g. a value of "abc" wrapped in
    ''' quotes gives abc, while abc gives "".
    ''' </summary>
    Public Function StripQuotation(ByVal psString As String) As String

        StripQuotation = ""

        If (Mid$(psString, 1, 1) = Chr(34)) AndAlso (Mid$(psString, psString.Length, 1) = Chr(34)) Then

            StripQuotation = Mid$(psString, 2, psString.Length - 2)

        End If

    End Function

    ''' <summary>
    ''' For each file in the knowledge folder, makes a folder of the same name, minus any
    ''' three-character extension, under the shape-done folder; e.g. P100.dwg gives
    ''' psShapeDoneFolder\P100. Existing folders are left alone.
    ''' </summary>
    Public Function ScanShapeDoneFolder(ByVal psShapeDoneFolder As String, ByVal psKnowledgeFolder As String)

        Dim lsFile As String, lsFolderName As String

        lsFile = Dir(psKnowledgeFolder & "\" & "*.*")

        Do While lsFile <> vbNullString

            lsFolderName = psShapeDoneFolder & "\" & StripExt(lsFile)

            If Not My.Computer.FileSystem.DirectoryExists(lsFolderName) Then

                Call My.Computer.FileSystem.CreateDirectory(lsFolderName)

            End If

            ' Dir with no argument continues the listing started above, so nothing inside this
            ' loop may call Dir with a pattern, or the listing restarts.
            lsFile = Dir()

        Loop

    End Function

    Public Function TemplateCheck(ByVal psTest As TemplatePartdata) As TemplatePartdata

        Dim lsReturn As TemplatePartdata

        TemplateCheck = lsReturn

    End Function

    ''' <summary>
    ''' Returns 1 when the shape-done file was written strictly after the drawing, 2 when the
    ''' drawing is missing, and 0 when the shape-done file is missing or the drawing is as new or
    ''' newer. The shape-done file is tested first, so when both are missing the result is 0, not 2.
    ''' </summary>
    Public Function CheckShapeDoneStatus(ByVal psDrawing As String, ByRef psShapeDoneFile As String) As Short

        Dim lbSkip As Boolean
        Dim ldDrawingDate As Date, ldDoneDate As Date

        Dim liResults As Short

        lbSkip = False                           'no early exit needed

        With My.Computer.FileSystem

            If .FileExists(psShapeDoneFile) Then

                ldDoneDate = My.Computer.FileSystem.GetFileInfo(psShapeDoneFile).LastWriteTime

            Else

                liResults = 0                    'system error, need shape done file first

                lbSkip = True                    'get outta here

            End If

            If Not lbSkip Then

                If .FileExists(psDrawing) Then

                    ldDrawingDate = My.Computer.FileSystem.GetFileInfo(psDrawing).LastWriteTime

                Else

                    liResults = 2               'drawing does not exist

                    lbSkip = True               'get outta here

                End If

            End If

            If Not lbSkip Then

                ' The test is strict, so equal write times give 0.
                If ldDrawingDate < ldDoneDate Then

                    liResults = 1                       'ok, shapedone file is newer

                Else

                    liResults = 0                       'NOK, drawing newer or the same

                End If

            End If

            CheckShapeDoneStatus = liResults

        End With

    End Function

    ''' <summary>
    ''' Looks for a dot from four characters back to one character back and returns the upper-cased
    ''' text after the first one found, so longer extensions win: "part.dwg" has length 8, position
    ''' 4 is "t", position 5 is ".", giving "DWG".
    ''' </summary>
    Public Function GetPartType(ByVal psString As String) As String

        Dim liOffset As Integer, liLen As Integer

        liLen = Len(psString)                           'get length of string

        liOffset = 1                                    'for now, no offset in string

        Try

            ' Mid$ throws when the start position falls below 1, so any string of four or fewer
            ' characters lands in the Catch and returns "".
            If (Mid$(psString, liLen - 4, 1) = ".") Then            '4 character extension

                GetPartType = UCase$(Mid$(psString, liLen - 3, 4))  'yup

            ElseIf (Mid$(psString, liLen - 3, 1) = ".") Then        '3 character extension

                GetPartType = UCase$(Mid$(psString, liLen - 2, 3))  'yup

            ElseIf (Mid$(psString, liLen - 2, 1) = ".") Then        '2 character extension

                GetPartType = UCase$(Mid$(psString, liLen - 1, 2))  'yup

            ElseIf (Mid$(psString, liLen - 1, 1) = ".") Then        '1 character

                GetPartType = UCase$(Mid$(psString, liLen, 1))      'yup

            Else

                GetPartType = ""                                    'nope

            End If

        Catch ex As Exception

            GetPartType = ""

        End Try

    End Function

    ''' <summary>
    ''' Both arguments are ByRef, so the caller's InString is replaced by the result. DBNull becomes
    ''' "", the text is trimmed by AllTrim, then padded with spaces or cut to exactly PadLen
    ''' characters: "  ab " with PadLen 4 becomes "ab  ", and "abcdef" becomes "abcd".
    ''' </summary>
    Public Function Paddit(ByRef InString As Object, ByRef PadLen As Integer)

        Dim Length As Integer

        If IsDBNull(InString) Then InString = ""

        InString = AllTrim(InString, False)

        Length = Len(InString)

        Select Case Length

            Case Is < PadLen

                Do Until Len(InString) >= PadLen

                    InString = InString & " "

                Loop

            Case Is > PadLen

                InString = Mid$(InString, 1, PadLen)

        End Select

        Paddit = InString

    End Function

    ''' <summary>
    ''' LTrim and RTrim remove spaces only, not tabs. For an empty or Nothing input the result is
    ''' never assigned and comes back as Nothing, which concatenates as "".
    ''' </summary>
    Public Function AllTrim(ByVal psString As String, Optional ByRef psUCase As Boolean = False) As String

        If Len(psString) > 0 Then

            If psUCase Then

                AllTrim = UCase$(RTrim(LTrim(psString)))

            Else

                AllTrim = RTrim(LTrim(psString))

            End If

        End If

    End Function

    ''' <summary>
    ''' Returns the value only when it is a real Boolean; DBNull, Nothing, the string "True" or the
    ''' number 1 all give False.
    ''' </summary>
    Public Function CheckBooleanNull(ByVal psVariable) As Boolean

        If (IsDBNull(psVariable)) Or (Not (TypeOf psVariable Is Boolean)) Then

            CheckBooleanNull = False

        Else

            CheckBooleanNull = psVariable

        End If

    End Function

    ''' <summary>
    ''' Cases 0, 1 and 9 are the VariantType values Empty, Null and Object; DBNull reports Null and
    ''' Nothing reports Object, so both take the default branch. A string or number is returned
    ''' unchanged. psDefaultValue defaults to vbNullString, which is Nothing, so leaving it out
    ''' picks the per-type default: CheckNull(DBNull.Value, nVarType.vrInteger) gives 0, while
    ''' passing -1 gives -1. An explicit "" is not Nothing, so it is returned as given.
    ''' </summary>
    Public Function CheckNull(ByVal psVariant As Object, ByVal psImpliedType As nVarType, Optional ByRef psDefaultValue As Object = vbNullString)

        Select Case VarType(psVariant)

            Case 0, 1, 9

                Select Case psImpliedType                                   'default based on implied variable type

                    Case nVarType.vrstring                                  'strings default to ""

                        If IsNothing(psDefaultValue) Then

                            CheckNull = ""

                        Else

                            CheckNull = psDefaultValue

                        End If

                    Case nVarType.vrInteger                                         'integerst default to 0

                        If IsNothing(psDefaultValue) Then

                            CheckNull = 0

                        Else

                            CheckNull = psDefaultValue

                        End If

                    Case nVarType.vrDate                                    '1 January of the year 1 at 12:00:00AM

                        If IsNothing(psDefaultValue) Then

                            CheckNull = Date.MinValue

                        Else

                            CheckNull = psDefaultValue

                        End If

                    Case nVarType.vrBoolean

                        If IsNothing(psDefaultValue) Then

                            CheckNull = False

                        Else

                            CheckNull = psDefaultValue

                        End If

                    Case Else

                        If IsNothing(psDefaultValue) Then

                            CheckNull = ""

                        Else

                            CheckNull = psDefaultValue

                        End If

                End Select

            Case Else

                CheckNull = psVariant

        End Select

    End Function

    ''' <summary>
    ''' Builds a part name from up to five sections picked by psSectionKey, joins them with the
    ''' prefix arguments and turns spaces into underscores. With key "102070000", part "BRACKET A",
    ''' number "12", quantity "4", psPrefix2 "-" and psPrefix3 "x", the codes are "1", "02", "07",
    ''' "00", "00" and the result is "BRACKET_A-12x4".
    ''' </summary>
    Public Function GenPartName(ByVal psPartName As String, _
                                ByVal psPartNum As String, _
                                ByVal psMaterial As String, _
                                ByVal psXDim As String, _
                                ByVal psYDim As String, _
                                ByVal psZDim As String, _
                                ByVal psQuantity As String, _
                                ByVal psSectionKey As String, _
                                ByVal psPrefix2 As String, _
                                ByVal psPrefix3 As String, _
                                ByVal psPrefix4 As String, _
                                ByVal psPrefix5 As String, _
                                ByVal psJobName As String, _
                                ByVal psIsAssembly As Boolean, _
                                ByVal psLabel1 As String, _
                                ByVal psLabel2 As String, _
                                ByVal psLabel3 As String, _
                                ByVal psLabel4 As String) As String

        Dim lsString As String, lsCode1 As String, lsCode2 As String, lsCode3 As String

        Dim lsCode4 As String, lsCode5 As String

        'set local variables, based on setting of psIsAssembly=true means part is a shape

        If psIsAssembly Then                       'assembly, JobName must be equal to PartName

            sJobName = psPartName                  'JobName should be equal to PartName

        Else

            sJobName = psJobName                   'not assy, so jobname as passed

        End If

        sPartName = psPartName                          'set local variables

        sPartNum = psPartNum

        sMaterial = psMaterial

        sXDim = psXDim

        sYDim = psYDim

        sZDim = psZDim

        sQty = psQuantity

        sLabel1 = psLabel1

        sLabel2 = psLabel2

        sLabel3 = psLabel3

        sLabel4 = psLabel4

        ' The key is one leading single-digit code followed by four two-digit codes at positions
        ' 2, 4, 6 and 8; the first section gets no prefix, and each later section is preceded by
        ' its own prefix.
        lsCode1 = Mid$(psSectionKey, 1, 1)

        lsCode2 = Mid$(psSectionKey, 2, 2)

        lsCode3 = Mid$(psSectionKey, 4, 2)

        lsCode4 = Mid$(psSectionKey, 6, 2)

        lsCode5 = Mid$(psSectionKey, 8, 2)

        lsString = GetNameSection(lsCode1, "")

        lsString = lsString & GetNameSection(lsCode2, psPrefix2)

        lsString = lsString & GetNameSection(lsCode3, psPrefix3)

        lsString = lsString & GetNameSection(lsCode4, psPrefix4)

        lsString = lsString & GetNameSection(lsCode5, psPrefix5)

        GenPartName = lsString.Replace(" ", "_")                  'can't have blanks in part names

    End Function

    ''' <summary>
    ''' Each Case compares the key both as a number and as a two-digit string, so "1", "01" and "10"
    ''' find codes 1, 1 and 10. A code with no match, such as "00", or code 8, yields an empty
    ''' section, so the prefix is dropped with it.
    ''' </summary>
    Private Function GetNameSection(ByVal psKey As String, ByVal psDelimiter As String) As String

        Dim lsReturn As String, lsDelimiter As String

        lsDelimiter = psDelimiter               'Assign delimiter

        Select Case psKey

            Case 1, "01"

                lsReturn = lsDelimiter & sPartName

            Case 2, "02"

                lsReturn = lsDelimiter & sPartNum

            Case 3, "03"

                lsReturn = lsDelimiter & sMaterial

            Case 4, "04"

                lsReturn = lsDelimiter & sXDim

            Case 5, "05"

                lsReturn = lsDelimiter & sYDim

            Case 6, "06"

                lsReturn = lsDelimiter & sZDim

            Case 7, "07"

                lsReturn = lsDelimiter & sQty

            Case 8, "08"

                lsReturn = ""                           'reserved for alternate xDim

            Case 9, "09"

                lsReturn = lsDelimiter & sJobName       'job name, should be same as part name for shapes

            Case 10                                     'User Label 1

                lsReturn = lsDelimiter & sLabel1        'Label 1

            Case 11                                     'User Label 2

                lsReturn = lsDelimiter & sLabel2        'Label 2

            Case 12                                     'User Label 3

                lsReturn = lsDelimiter & sLabel3        'Label 3

            Case 13                                     'User Label 4

                lsReturn = lsDelimiter & sLabel4        'Label 4

        End Select

        GetNameSection = lsReturn

    End Function

    ''' <summary>
    ''' Gives each call a new random GUID in its hyphenated 36-character text form.
    ''' </summary>
    Public Function ReturnGUID() As String

        ReturnGUID = GetGUID()

    End Function

    ''' <summary>
    ''' True when Dir finds any match, so a wildcard such as "*.dwg" is true if one such file
    ''' exists; with the default attributes a folder path is not matched. Calling it restarts any
    ''' Dir listing in progress.
    ''' </summary>
    Public Function DoesExist(ByVal psFile As String) As Boolean

        Dim lsReturns As String

        lsReturns = Dir(psFile)

        If Len(lsReturns) > 0 Then

            DoesExist = True

        Else

            DoesExist = False

        End If
    End Function

    ''' <summary>
    ''' Kill accepts wildcards, so a pattern deletes every matching file. When nothing matches, the
    ''' result is left at its default, False.
    ''' </summary>
    Public Function KillFile(ByVal psFileName As String) As Boolean

        If Dir(psFileName) <> "" Then

            Kill(psFileName)

            KillFile = True

        End If
    End Function

    ''' <summary>
    ''' With no backslash, slash or colon, liLoc stays 0 and the whole string is returned. "C:abc"
    ''' gives "abc". A slash ends the folder too, as in the names Mono's file lists give
    ''' ("C:\a/b.dwg"). The length passed to Mid$ overshoots by one, and Mid$ clips it.
    ''' </summary>
    Public Function GetPartNameFromPath(ByVal psPath As String) As String

        Dim liLen As Integer, liCount As Integer

        Dim lsChar As String, liLoc As Integer

        liLen = Len(psPath)                           'get length of string

        'read backwards for the last backslash, slash or colon

        For liCount = liLen To 1 Step -1

            lsChar = Mid$(psPath, liCount, 1)

            'see if it is a backslash, slash or colon

            If lsChar = "\" Or lsChar = "/" Or lsChar = ":" Then

                liLoc = liCount

                Exit For

            End If
        Next

        ' "C:\jobs\P100.dwg" has length 16 and its last backslash at 8, so Mid$(s, 9, 9) gives
        ' "P100.dwg".
        GetPartNameFromPath = Mid$(psPath, liLoc + 1, liLen - liLoc + 1)

    End Function

    ''' <summary>
    ''' Removes only the extensions SCN, DWG, DXF and MJF, in any letter case, then drops the folder
    ''' part through GetPartNameFromPath: "C:\jobs\P100.dwg" gives "P100", while "C:\jobs\P100.txt"
    ''' gives "P100.txt". StripExt instead removes any three-character extension and keeps the path.
    ''' </summary>
    Public Function StripExtension(ByVal psFileName As String) As String

        Dim liLen As Integer, lsExt As String, lsPeriod As String

        liLen = Len(psFileName)

        If Len(psFileName) = 0 Then

            StripExtension = psFileName

        Else

            ' The guard keeps the start position liLen - 3 at 1 or more; for shorter names
            ' lsPeriod stays Nothing and the name passes through unchanged.
            If liLen > 3 Then

                lsExt = UCase$(Mid$(psFileName, liLen - 2, 3))

                lsPeriod = Mid$(psFileName, liLen - 3, 1)

            End If

            If lsPeriod = "." Then

                Select Case lsExt

                    Case "SCN" : StripExtension = Mid$(psFileName, 1, liLen - 4)

                    Case "DWG" : StripExtension = Mid$(psFileName, 1, liLen - 4)

                    Case "DXF" : StripExtension = Mid$(psFileName, 1, liLen - 4)

                    Case "MJF" : StripExtension = Mid$(psFileName, 1, liLen - 4)

                    Case Else : StripExtension = psFileName

                End Select

            Else

                StripExtension = psFileName

            End If

            StripExtension = GetPartNameFromPath(StripExtension)       'no leading path, just the part name

        End If

    End Function

    ''' <summary>
    ''' Counts psInterval down by one until it reaches zero or below, so the delay depends on
    ''' processor speed rather than a clock; 2.5 runs three passes (2.5, 1.5, 0.5). The argument is
    ''' ByVal, so the caller's value is untouched.
    ''' </summary>
    Public Function timer_Renamed(ByVal psInterval As Double)

        Do While psInterval > 0

            psInterval = psInterval - 1

        Loop

    End Function

    ''' <summary>
    ''' Only the first character is tested, after upper-casing, against A to Z; an empty string and
    ''' accented letters give False.
    ''' </summary>
    Public Function IsAlpha(ByVal psString As String) As Boolean

        Dim lsTemp As String

        If (Len(psString) > 1) Then

            lsTemp = UCase$(Mid$(psString, 1, 1)) 'only want the first character

        Else

            lsTemp = UCase$(psString)

        End If

        Select Case lsTemp

            Case "A" : IsAlpha = True

            Case "B" : IsAlpha = True

            Case "C" : IsAlpha = True

            Case "D" : IsAlpha = True

            Case "E" : IsAlpha = True

            Case "F" : IsAlpha = True

            Case "G" : IsAlpha = True

            Case "H" : IsAlpha = True

            Case "I" : IsAlpha = True

            Case "J" : IsAlpha = True

            Case "K" : IsAlpha = True

            Case "L" : IsAlpha = True

            Case "M" : IsAlpha = True

            Case "N" : IsAlpha = True

            Case "O" : IsAlpha = True

            Case "P" : IsAlpha = True

            Case "Q" : IsAlpha = True

            Case "R" : IsAlpha = True

            Case "S" : IsAlpha = True

            Case "T" : IsAlpha = True

            Case "U" : IsAlpha = True

            Case "V" : IsAlpha = True

            Case "W" : IsAlpha = True

            Case "X" : IsAlpha = True

            Case "Y" : IsAlpha = True

            Case "Z" : IsAlpha = True

            Case Else : IsAlpha = False

        End Select

    End Function

    ''' <summary>
    ''' True as soon as one character fails IsValidChar, so a space, a dot or a slash makes "AB C"
    ''' true; an empty string gives False.
    ''' </summary>
    Public Function HasSpecialCharacters(ByVal psString As String) As Boolean

        Dim lsChar As String, liPosition As Short

        With psString

            For liPosition = 1 To Len(psString)

                'read each character

                lsChar = Mid(psString, liPosition, 1)

                'see if it is a valid character

                If Not IsValidChar(UCase$(lsChar)) Then

                    HasSpecialCharacters = True                          'yup

                    ' Pushing the counter past the upper bound ends the For at the next Next test;
                    ' any value above Len would do.
                    liPosition = Len(psString) + 5

                End If

            Next liPosition

        End With

    End Function

    ''' <summary>
    ''' Accepts letters A to Z in either case, the digits, underscore and hyphen, testing only the
    ''' first character; this is the same set ProcessKeyStroke lets through, apart from backspace.
    ''' </summary>
    Public Function IsValidChar(ByVal psString As String) As Boolean

        Dim lsTemp As String

        If (Len(psString) > 1) Then

            lsTemp = UCase$(Mid$(psString, 1, 1)) 'only want the first character

        Else

            lsTemp = UCase$(psString)

        End If

        Select Case lsTemp

            Case "A" : IsValidChar = True

            Case "B" : IsValidChar = True

            Case "C" : IsValidChar = True

            Case "D" : IsValidChar = True

            Case "E" : IsValidChar = True

            Case "F" : IsValidChar = True

            Case "G" : IsValidChar = True

            Case "H" : IsValidChar = True

            Case "I" : IsValidChar = True

            Case "J" : IsValidChar = True

            Case "K" : IsValidChar = True

            Case "L" : IsValidChar = True

            Case "M" : IsValidChar = True

            Case "N" : IsValidChar = True

            Case "O" : IsValidChar = True

            Case "P" : IsValidChar = True

            Case "Q" : IsValidChar = True

            Case "R" : IsValidChar = True

            Case "S" : IsValidChar = True

            Case "T" : IsValidChar = True

            Case "U" : IsValidChar = True

            Case "V" : IsValidChar = True

            Case "W" : IsValidChar = True

            Case "X" : IsValidChar = True

            Case "Y" : IsValidChar = True

            Case "Z" : IsValidChar = True

            Case "1" : IsValidChar = True

            Case "2" : IsValidChar = True

            Case "3" : IsValidChar = True

            Case "4" : IsValidChar = True

            Case "5" : IsValidChar = True

            Case "6" : IsValidChar = True

            Case "7" : IsValidChar = True

            Case "8" : IsValidChar = True

            Case "9" : IsValidChar = True

            Case "0" : IsValidChar = True

            Case "_" : IsValidChar = True

            Case "-" : IsValidChar = True

            Case Else : IsValidChar = False

        End Select

    End Function

    ''' <summary>
    ''' Returns the key code itself as decimal text when it is allowed and "0" when it is filtered
    ''' out, e.g. 97 gives "97" and 32, a space, gives "0". Backspace (8) passes, so editing still
    ''' works in a field that uses this filter.
    ''' </summary>
    Public Function ProcessKeyStroke(ByVal psKeyAscii As Short) As String

        Select Case psKeyAscii

            Case 48 To 57                       '0 - 9

                ProcessKeyStroke = CStr(psKeyAscii)

            Case 65 To 90                       'A to Z

                ProcessKeyStroke = CStr(psKeyAscii)

            Case 97 To 122                      'a to z

                ProcessKeyStroke = CStr(psKeyAscii)

            Case 95                             'underscore

                ProcessKeyStroke = CStr(psKeyAscii)

            Case 45                             'hyphen

                ProcessKeyStroke = CStr(psKeyAscii)

            Case 8                              'backspace

                ProcessKeyStroke = CStr(psKeyAscii)

            Case Else                           'filter out

                ProcessKeyStroke = CStr(0)

        End Select

    End Function

    ''' <summary>
    ''' Reads the first five decimal digits of psKey and appends one piece per digit with no
    ''' separator: 1 job name, 2 material name, 3 material attribute, 4 label 1, 5 label 2; 6, 0, 7,
    ''' 8 and 9 add nothing. Key 12400 gives job name, then material name, then label 1.
    ''' </summary>
    Public Function GenCNCSheetName(ByVal psJobName As String, _
                                    ByVal psMatName As String, _
                                    ByVal psMatAttrib As String, _
                                    ByVal psLabel1 As String, _
                                    ByVal psLabel2 As String, _
                                    ByVal psKey As Integer) As String

        Dim lsName As String, liChr1 As Short, liChr2 As Short, liChr3 As Short, liChr4 As Short

        Dim liChr5 As Short


        lsName = ""

        liChr1 = Int(Mid$(CStr(psKey), 1, 1))               'digit 1

        liChr2 = Int(Mid$(CStr(psKey), 2, 1))               'digit 2

        liChr3 = Int(Mid$(CStr(psKey), 3, 1))               'digit 3

        liChr4 = Int(Mid$(CStr(psKey), 4, 1))               'digit 4

        liChr5 = Int(Mid$(CStr(psKey), 5, 1))               'digit 5

        Select Case liChr1                                  'test first digit, must do explicit test, otherwise

            'case statement does not work

            Case 1

                lsName = lsName & psJobName

            Case 2

                lsName = lsName & psMatName

            Case 3

                lsName = lsName & psMatAttrib

            Case 4

                lsName = lsName & psLabel1

            Case 5

                lsName = lsName & psLabel2

            Case 6

                lsName = lsName & ""

        End Select

        Select Case liChr2                                  'test second digit, must do explicit test, otherwise

            'case statement does not work

            Case 1

                lsName = lsName & psJobName

            Case 2

                lsName = lsName & psMatName

            Case 3

                lsName = lsName & psMatAttrib

            Case 4

                lsName = lsName & psLabel1

            Case 5

                lsName = lsName & psLabel2

            Case 6

                lsName = lsName & ""

        End Select

        Select Case liChr3                                  'test third digit, must do explicit test, otherwise

            'case statement does not work

            Case 1

                lsName = lsName & psJobName

            Case 2

                lsName = lsName & psMatName

            Case 3

                lsName = lsName & psMatAttrib

            Case 4

                lsName = lsName & psLabel1

            Case 5

                lsName = lsName & psLabel2

            Case 6

                lsName = lsName & ""

        End Select

        Select Case liChr4                                  'test fourth digit, must do explicit test, otherwise

            'case statement does not work

            Case 1

                lsName = lsName & psJobName

            Case 2

                lsName = lsName & psMatName

            Case 3

                lsName = lsName & psMatAttrib

            Case 4

                lsName = lsName & psLabel1

            Case 5

                lsName = lsName & psLabel2

            Case 6

                lsName = lsName & ""

        End Select

        Select Case liChr5                                  'test fifth digit, must do explicit test, otherwise

            'case statement does not work

            Case 1

                lsName = lsName & psJobName

            Case 2

                lsName = lsName & psMatName

            Case 3

                lsName = lsName & psMatAttrib

            Case 4

                lsName = lsName & psLabel1

            Case 5

                lsName = lsName & psLabel2

            Case 6

                lsName = lsName & ""

        End Select

        GenCNCSheetName = lsName

    End Function

    ''' <summary>
    ''' Maps True to "1" and False to "0".
    ''' </summary>
    Public Function ConvertBoolean(ByVal psBoolVal As Boolean) As String

        If psBoolVal Then

            ConvertBoolean = "1"                    'if psBoolVal is true

        Else

            ConvertBoolean = "0"                    'if false

        End If

    End Function


    ''' <summary>
    ''' Left-pads to four characters with zeros: "7" gives "0007", "123" gives "0123"; an empty
    ''' string and anything of four or more characters come back unchanged. Len of a boxed number
    ''' counts bytes rather than digits, so the value is expected as a string.
    ''' </summary>
    Public Function ZeroPad(ByVal psString) As String

        Select Case Len(psString)

            Case 1

                psString = "000" & psString

            Case 2

                psString = "00" & psString

            Case 3

                psString = "0" & psString

            Case Else

                psString = psString

        End Select

        ZeroPad = psString

    End Function

    ''' <summary>
    ''' Any three-character extension is removed, and the path is kept. A four-character extension
    ''' such as ".step" is left as is, and so is a name of three characters or fewer.
    ''' </summary>
    Public Function StripExt(ByVal psFileName As String) As String

        Dim liLen As Integer, lsExt As String, lsPeriod As String

        liLen = Len(psFileName)

        If Len(psFileName) = 0 Then

            StripExt = psFileName

        Else

            If liLen > 3 Then

                lsExt = UCase$(Mid$(psFileName, liLen - 2, 3))

                lsPeriod = Mid$(psFileName, liLen - 3, 1)

            End If

            If lsPeriod = "." Then

                ' Cuts the last four characters, the dot and the extension, so "C:\jobs\P100.dwg"
                ' gives "C:\jobs\P100".
                StripExt = Mid$(psFileName, 1, liLen - 4)

            Else

                StripExt = psFileName

            End If

        End If

    End Function

    Public Function ReturnVersion() As String

        ReturnVersion = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision

    End Function

    ''' <summary>
    ''' Scans from the end for the last backslash and returns everything up to and including it:
    ''' "C:\jobs\P100.dwg" gives "C:\jobs\". Forward slashes are not recognised, and with no
    ''' backslash the result is Nothing.
    ''' </summary>
    Public Function GetPath(ByVal psPath As String) As String

        Dim liLen As Short, liOffset As Short

        liLen = Len(psPath)

        Do While liLen > 0

            Select Case Mid$(psPath, liLen, 1)

                Case "\"

                    liOffset = Len(psPath) - liLen

                    GetPath = Mid$(psPath, 1, Len(psPath) - liOffset)

                    ' Setting liLen to 0 lets the decrement below take it to -1, which ends the
                    ' loop after the first backslash found from the right.
                    liLen = 0

            End Select

            liLen = liLen - 1

        Loop

    End Function

    ''' <summary>
    ''' Each double quote, apostrophe and comma is replaced by a space rather than removed, so the
    ''' length is kept: a,"b" becomes "a  b ".
    ''' </summary>
    Public Function StripBadChars(ByVal psString As String) As String

        If Len(psString) > 0 Then

            StripBadChars = psString

            StripBadChars = Replace(StripBadChars, """", " ")

            StripBadChars = Replace(StripBadChars, "'", " ")

            StripBadChars = Replace(StripBadChars, ",", " ")

        Else

            StripBadChars = ""

        End If

    End Function

    ''' <summary>
    ''' Walks the path one character at a time and creates each folder that ends at a backslash and
    ''' does not yet exist. A period anywhere marks the path as a file, which only skips the final
    ''' create: "C:\jobs\P100\out.dwg" creates C:\jobs\ and C:\jobs\P100\ but not out.dwg. Every
    ''' path through the method that returns ends with True.
    ''' </summary>
    Public Function CreateFolder(ByVal psPath As String) As Boolean

        Dim lsPrefix As String, liIndex As Short, lbDone As Boolean

        Dim lbExists As Boolean

        lbExists = False

        If My.Computer.FileSystem.DirectoryExists(psPath) Then

            lbExists = True                          'done

        Else

            lbDone = False                           'assume we are not done

            lsPrefix = ""

            For liIndex = 1 To Len(psPath)

                lsPrefix = lsPrefix & Mid(psPath, liIndex, 1)   'build up folder path

                ' The prefix already includes this backslash, so "C:\" is tested first and found;
                ' each deeper folder is created after its parent.
                If Mid(psPath, liIndex, 1) = "\" Then                   'check for slash

                    If Not My.Computer.FileSystem.DirectoryExists(lsPrefix) Then  'check for existance

                        My.Computer.FileSystem.CreateDirectory(lsPrefix)          'if not, create it

                    End If

                ElseIf Mid(psPath, liIndex, 1) = "." Then                       'reached a period.  must be a file name. get outta here

                    lbDone = True                           'must be a file

                End If

            Next liIndex

            If Not lbDone Then                      'create if does not already exist or is newly created

                If My.Computer.FileSystem.DirectoryExists(psPath) Then

                    lbExists = True

                Else

                    My.Computer.FileSystem.CreateDirectory(psPath)

                    lbExists = True

                End If

            Else

                lbExists = True                     'done

            End If

        End If

        CreateFolder = lbExists

    End Function


End Class
