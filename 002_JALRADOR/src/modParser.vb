' Reads and edits XML recordset text held in a plain string: records are "<z:row .../>" elements
' whose fields are apostrophe-quoted attributes, grouped under named dataset elements, with an
' optional schema block ending in "</s:Schema>". No XML parser is used. Every routine works by
' finding positions with InStr, bounding a tag by its first ">" or "/>", and slicing or splicing
' with Mid. The Nth record is found by calling InStr repeatedly from just past the previous match.
' Readers decode the entities that SafeXMLString and the setters encode, while setters and append
' routines rewrite the ByRef string in place, so one buffer passes through successive calls. Most
' routines treat record 0 as 1, and every routine traps runtime errors and re-raises them with the
' same number and description.
Option Strict Off
Option Explicit On


Module modParser
	Public Function CreateNodeXML(ByRef strNodeName As String, ByRef strDataRow As String) As String
		On Error GoTo ErrorHandler
		' Wraps one row of attribute text in a named element. For example, "Order" and "ID='5'"
		' give "<Order>", CR, TAB, "<z:row ID='5'/>", CR, "</Order> ", ending with a trailing
		' space. The attribute text must already be escaped, because nothing is encoded here.
		CreateNodeXML = "<" & strNodeName & ">" & vbCr & vbTab & "<z:row " & strDataRow & "/>" & vbCr & "</" & strNodeName & "> "
		Exit Function
ErrorHandler: 
		Err.Raise(Err.Number, "modParser.CreateNodeXML", Err.Description)

	End Function

	Public Function GetDatasetAttribute(ByRef strXML As String, ByRef strDatasetName As String, ByRef strAttributeName As String) As String
		On Error GoTo ErrorHandler
		Dim lngStartPos As Integer
		Dim lngEndPos As Integer
		Dim lngAttributePos As String
		Dim lngCurrentRecordEnd As Integer
		' Matches the first element whose text starts with "<" plus the name, so a longer element
		' name that begins with the same letters also matches.
		lngStartPos = InStr(1, strXML, "<" & strDatasetName)
		If lngStartPos = 0 Then
			Err.Raise(1000, "modParser.GetDatarowField", "An invalid Dataset name has been passed.")
			Exit Function
		Else
			' The first ">" after the element start closes its opening tag, and that position
			' bounds the attribute search.
			lngCurrentRecordEnd = InStr(lngStartPos, strXML, Chr(62))
		End If
		lngAttributePos = InStr(lngStartPos, strXML, " " & strAttributeName & "=")
		' An attribute found past that ">" belongs to later content, so it counts as missing.
		If lngAttributePos = 0 Or lngAttributePos > lngCurrentRecordEnd Then
			Err.Raise(1000, "modParser.GetDatasetAttribute", "An invalid attribute name has been passed.")
			Exit Function
		End If
		' The 3 skips the leading space, the "=" and the opening apostrophe. With the space at 10
		' and name "Id", the value starts at 10 + 2 + 3 = 15.
		lngStartPos = lngAttributePos + Len(strAttributeName) + 3
		lngEndPos = InStr(lngStartPos, strXML, "'")
		' The value ends at the next apostrophe and is returned still entity-encoded.
		GetDatasetAttribute = Mid(strXML, lngStartPos, lngEndPos - lngStartPos)
		Exit Function
ErrorHandler: 
		Err.Raise(Err.Number, "modParser.GetDatasetAttribute", Err.Description)

	End Function

	Public Function GetDatarowField(ByRef strXML As String, ByRef strField As String, Optional ByVal lngCurrentRecord As Integer = 1) As String
		On Error GoTo ErrorHandler
		Dim lngStartPos As Integer
		Dim lngEndPos As Integer
		Dim lngAttributePos As Integer
		Dim lngCurrentRecordEnd As Integer
		Dim i As Integer
		Dim strPatch As String
		If lngCurrentRecord = 0 Then
			lngCurrentRecord = 1
		End If
		lngStartPos = 0
		' Each pass searches from one character past the previous match, so the Nth pass lands on
		' the Nth "<z:row".
		For i = 1 To lngCurrentRecord
			lngStartPos = InStr(lngStartPos + 1, strXML, "<z:row")
		Next 
		If lngStartPos = 0 Then
			Err.Raise(1000, "modParser.GetDatarowField", "End of file has been reached.")
		Else
			lngCurrentRecordEnd = InStr(lngStartPos, strXML, Chr(62))
		End If
		' The search includes "='", so only an apostrophe-quoted field matches.
		lngAttributePos = InStr(lngStartPos, strXML, " " & strField & "='")
		' A missing field and an empty value both come back as an empty string.
		If lngAttributePos = 0 Then
			Exit Function
		ElseIf lngAttributePos > lngCurrentRecordEnd Then 
			Exit Function
		End If
		' Skips the space, "=" and apostrophe that come before the value.
		lngStartPos = lngAttributePos + Len(strField) + 3
		lngEndPos = InStr(lngStartPos, strXML, "'")
		strPatch = Mid(strXML, lngStartPos, lngEndPos - lngStartPos)
        ' These replacements reverse the escaping done by SafeXMLString and the setters, and also
        ' accept the numeric forms of the apostrophe and ampersand.
        If InStr(1, strPatch, "&gt;") > 0 Then strPatch = Replace(strPatch, "&gt;", ">")
        If InStr(1, strPatch, "&lt;") > 0 Then strPatch = Replace(strPatch, "&lt;", "<")
        If InStr(1, strPatch, "&apos;") > 0 Then strPatch = Replace(strPatch, "&apos;", "'")
        If InStr(1, strPatch, "&#x27;") > 0 Then strPatch = Replace(strPatch, "&#x27;", "'")
        If InStr(1, strPatch, "&#x26;") > 0 Then strPatch = Replace(strPatch, "&#x26;", "&")
        ' "&amp;" is decoded last, so a stored "&amp;lt;" or "&amp;apos;" comes back as "&lt;" or
        ' "&apos;" rather than "<" or "'".
        If InStr(1, strPatch, "&amp;") > 0 Then strPatch = Replace(strPatch, "&amp;", "&")
        GetDatarowField = strPatch

		Exit Function
ErrorHandler: 
		Err.Raise(Err.Number, "modParser.GetDatarowField", Err.Description)

	End Function

	Public Function GetDatarowDateField(ByRef strXML As String, ByRef strField As String, Optional ByVal lngCurrentRecord As Integer = 1) As String
		On Error GoTo ErrorHandler
		If lngCurrentRecord = 0 Then
			lngCurrentRecord = 1
		End If
		' Every "T" in the value becomes a space, so "yyyy-mm-ddThh:mm:ss" reads as "yyyy-mm-dd
		' hh:mm:ss".
		GetDatarowDateField = Replace(GetDatarowField(strXML, strField, lngCurrentRecord), "T", " ")
		Exit Function
ErrorHandler: 
		Err.Raise(Err.Number, "modParser.GetDatarowDateField", Err.Description)
	End Function

	Public Function GetDatarow(ByRef strXML As String, ByVal lngCurrentRecord As Object) As String
		On Error GoTo ErrorHandler
		Dim lngStartPos As Integer
		Dim lngEndPos As Integer
		Dim i As Integer
		Dim strPatch As String
		' The record number is an Object here and is compared and converted late-bound, which
		' Option Strict Off allows.
		If lngCurrentRecord = 0 Then
			lngCurrentRecord = 1
		End If
		lngStartPos = 0
		For i = 1 To CInt(lngCurrentRecord)
			lngStartPos = InStr(lngStartPos + 1, strXML, "<z:row")
		Next 
		If lngStartPos = 0 Then
			Err.Raise(1000, "modParser.GetDatarowField", "End of file has been reached.")
		Else
			' The +1 makes the slice include the row's closing ">", so the result runs from
			' "<z:row" through that character.
			lngEndPos = InStr(lngStartPos, strXML, Chr(62)) + 1
		End If
		strPatch = Mid(strXML, lngStartPos, lngEndPos - lngStartPos)
        ' Only "&#x26;" is decoded. Other entities stay escaped.
        If InStr(1, strPatch, "&#x26;") > 0 Then strPatch = Replace(strPatch, "&#x26;", "&")
        GetDatarow = strPatch
        Exit Function
ErrorHandler: 
		Err.Raise(Err.Number, "modParser.GetDatarow", Err.Description)
	End Function

	''' <summary>
	''' Returns the first element from "&lt;" plus the name through its closing tag, including both
	''' tags. Empty input or an empty name gives "".
	''' </summary>
	Public Function GetDataSetChild(ByRef strXML As String, ByRef strDatasetName As String) As String
		On Error GoTo ErrorHandler
		Dim lngStartPos As Integer
		Dim lngEndPos As Integer
		If Len(strXML) = 0 Then
			GetDataSetChild = ""
			Exit Function
		End If
		If Len(strDatasetName) = 0 Then
			GetDataSetChild = ""
			Exit Function
		End If
		lngStartPos = InStr(1, strXML, "<" & strDatasetName)
		If lngStartPos = 0 Then Exit Function
		lngEndPos = InStr(lngStartPos, strXML, "</" & strDatasetName & ">")
		' The length adds Len(name) + 3 to cover "</", the name and ">". For "Items", a closing
		' tag at 40 makes the slice end at 47.
		GetDataSetChild = Mid(strXML, lngStartPos, lngEndPos - lngStartPos + Len(strDatasetName) + 3)
		Exit Function
ErrorHandler: 
		Err.Raise(Err.Number, "modParser.GetDataSetChild", Err.Description)

	End Function
	''' <summary>
	''' Besides returning the result, this overwrites the caller's ByRef string with it.
	''' </summary>
	Public Function RemoveSchema(ByRef strXML As String) As String

		On Error GoTo ErrorHandler
		Dim lngEndPos As Integer
		
		lngEndPos = InStr(1, strXML, "</s:Schema>")
		' Text without a schema block is returned unchanged.
		If lngEndPos = 0 Then RemoveSchema = strXML : Exit Function
		' Starts just past the 11-character "</s:Schema>" and drops the last 6 characters of the
		' text.
		strXML = Mid(strXML, lngEndPos + 11, Len(strXML) - (lngEndPos + 11) + 1 - 6)

        ' vbNewLine is CR+LF, so a lone CR, like those written by CreateNodeXML, stays in the
        ' text.
        strXML = Replace(strXML, vbNewLine, "")
        strXML = Replace(strXML, vbTab, "")

		RemoveSchema = strXML
		Exit Function
ErrorHandler: 
		Err.Raise(Err.Number, "modParser.GetDataSetChild", Err.Description)
	End Function
	''' <summary>
	''' Cuts the first named element out of the ByRef string and returns the cut text. If the name
	''' is not found, the string is left as it was.
	''' </summary>
	Public Function RemoveDataSetChild(ByRef strXML As String, ByRef strDatasetName As String) As String
		On Error GoTo ErrorHandler
		Dim lngStartPos As Integer
		Dim lngEndPos As Integer
		Dim strParentXML As String
		Dim strChildXML As String
		Dim strRemovedChildXML As String
		lngStartPos = InStr(1, strXML, "<" & strDatasetName)
		If lngStartPos = 0 Then Exit Function
		strParentXML = Mid(strXML, 1, lngStartPos - 1)
		lngEndPos = InStr(lngStartPos, strXML, "</" & strDatasetName & ">")
		' The requested length can run past the end of the string, and Mid then returns just what
		' remains after the closing tag.
		strChildXML = Mid(strXML, lngEndPos + Len(strDatasetName) + 3, Len(strXML) - lngEndPos + Len(strDatasetName) + 3)
		strRemovedChildXML = Mid(strXML, lngStartPos, lngEndPos - lngStartPos + Len(strDatasetName) + 3)
		strXML = strParentXML & strChildXML
		RemoveDataSetChild = strRemovedChildXML
		Exit Function
ErrorHandler: 
		Err.Raise(Err.Number, "modParser.RemoveDataSetChild", Err.Description)
	End Function
    'Return single Value only
	Public Function GetDatarowFieldByDSname(ByRef strXML As String, ByRef strDatasetName As String, ByRef strField As String, Optional ByVal lngCurrentRecord As Integer = 1) As String
		'Function to get nth record level attribute value which is specified by Dataset Name
		On Error GoTo ErrorHandler
		Dim i As Integer
		Dim lngStartPos As Integer
		Dim lngEndPos As Integer
		Dim lngAttributePos As Integer
		Dim lngDatasetStartPos As Integer
		Dim lngDatasetEndPos As Integer
		Dim strPatch As String
		Dim strTempXML As String
		If lngCurrentRecord = 0 Then
			lngCurrentRecord = 1
		End If
		If Len(strField) = 0 Then
			GetDatarowFieldByDSname = ""
			Exit Function
		End If

		If lngCurrentRecord < 0 Then
			GetDatarowFieldByDSname = ""
			Exit Function
        End If
		'Get Start and End location of certain dataset and get sub-xml string
		lngDatasetStartPos = InStr(1, strXML, "<" & strDatasetName)
		' The closing tag is searched from the start of the whole string, not from the dataset's
		' start.
		If lngDatasetStartPos = 0 Then
			Err.Raise(1000, "modParser.GetDatarowFieldByDSname", "End of file has been reached.")
		End If
		lngDatasetEndPos = InStr(1, strXML, "</" & strDatasetName & ">")
		strTempXML = Mid(strXML, lngDatasetStartPos, lngDatasetEndPos - lngDatasetStartPos + Len(strDatasetName) + 3)

		'Get Nth record (Current Record) and find the field name and field value
		If lngCurrentRecord > 1 Then
			lngStartPos = 0
			For i = 1 To lngCurrentRecord
				lngStartPos = InStr(lngStartPos + 1, strTempXML, "<z:row")
			Next 
			If lngStartPos = 0 Then
				Err.Raise(1000, "modParser.GetDatarowFieldByDSname", "End of file has been reached.")
			End If
		Else
			lngStartPos = InStr(1, strTempXML, "<z:row")
		End If
		' Only this row's own attributes count, up to its ">".
		lngAttributePos = InStr(lngStartPos, strTempXML, " " & strField & "=")
		If lngAttributePos > InStr(lngStartPos, strTempXML, ">") Then lngAttributePos = 0
		If lngAttributePos = 0 Then
			GetDatarowFieldByDSname = ""
			Exit Function
		End If
		' As in GetDatarowField, this skips the space, "=" and opening apostrophe. Unlike that
		' function, the value may sit after "=" with no apostrophe check.
		lngStartPos = lngAttributePos + Len(strField) + 3
		lngEndPos = InStr(lngStartPos, strTempXML, "'")
		strPatch = Mid(strTempXML, lngStartPos, lngEndPos - lngStartPos)
		' Decodes only the four named entities, with "&amp;" last, so a stored "&amp;lt;" comes
		' back as "&lt;".
		strPatch = Replace(strPatch, "&gt;", ">")
		strPatch = Replace(strPatch, "&lt;", "<")
		strPatch = Replace(strPatch, "&apos;", "'")
		strPatch = Replace(strPatch, "&amp;", "&")
		GetDatarowFieldByDSname = strPatch
		Exit Function
ErrorHandler: 
		Err.Raise(Err.Number, "modParser.GetDatarowFieldByDSname", Err.Description)
	End Function

	''' <summary>
	''' For example, "A&amp;B&lt;'" becomes "A&amp;amp;B&amp;lt;&amp;apos;".
	''' </summary>
	Public Function SafeXMLString(ByRef strFieldValue As String) As String
		On Error GoTo ErrorHandler

        Dim strTempValue As String


        strTempValue = strFieldValue
		' Ampersands must be escaped first; done after the others, the "&" in "&gt;" would turn it
		' into "&amp;gt;". Double quotes are left as they are, so values must sit in
		' apostrophe-quoted attributes.
		strTempValue = Replace(strTempValue, "&", "&amp;")
		strTempValue = Replace(strTempValue, ">", "&gt;")
		strTempValue = Replace(strTempValue, "<", "&lt;")
		strTempValue = Replace(strTempValue, "'", "&apos;")

		SafeXMLString = strTempValue
		Exit Function
ErrorHandler: 
		Err.Raise(Err.Number, "modParser.SafeXMLString", Err.Description)
	End Function
	Public Sub SetDatasetAttribute(ByRef strXML As String, ByRef strDatasetName As String, ByRef strField As String, ByRef strFieldValue As String)
		On Error GoTo ErrorHandler
		Dim p1 As String
		Dim p2 As String
		Dim p3 As String
		Dim lngAttributePos As Integer
		Dim lngEndPos As Integer
		Dim lngStartPos As Integer
		Dim strPatch As String
		strPatch = strFieldValue
		If Len(strDatasetName) = 0 Then
			Exit Sub
		End If
		If Len(strField) = 0 Then
			Exit Sub
		End If
		' Looks for the first element that begins with "<" plus the name, and sets the attribute
		' in its opening tag.
		lngStartPos = InStr(1, strXML, "<" & strDatasetName)
		If lngStartPos = 0 Then
			Err.Raise(1000, "modParser.SetDatasetAttribute", "Dataset name was not found.")
		End If
		lngEndPos = InStr(lngStartPos, strXML, ">")
		lngAttributePos = InStr(lngStartPos, strXML, " " & strField & "=")

		' Same escaping and order as SafeXMLString.
		strPatch = Replace(strPatch, "&", "&amp;")
		strPatch = Replace(strPatch, ">", "&gt;")
		strPatch = Replace(strPatch, "<", "&lt;")
		strPatch = Replace(strPatch, "'", "&apos;")
		' If the attribute is absent from the opening tag, it is added before ">". For example,
		' "<DS a='1'>" with b = x becomes "<DS a='1' b='x'>".
		If lngAttributePos > lngEndPos Or lngAttributePos = 0 Then
			p1 = Mid(strXML, 1, lngEndPos - 1)
			p2 = Mid(strXML, lngEndPos)
			p3 = p1 & " " & strField & "='" & strPatch & "'" & p2
		Else
			' p1 ends at the opening apostrophe, which is the attribute start + Len(name) + 2. p2
			' starts at the closing apostrophe, so only the old value is replaced.
			p1 = Mid(strXML, 1, lngAttributePos + Len(strField) + 2)
			lngEndPos = InStr(lngAttributePos + Len(strField) + 3, strXML, "'")
			p2 = Mid(strXML, lngEndPos)
			p3 = p1 & strPatch & p2
		End If


		strXML = p3
		Exit Sub
ErrorHandler: 
		Err.Raise(Err.Number, "modParser.SetDatasetAttribute", Err.Description)
	End Sub

	Public Sub SetDatarowField(ByRef strXML As String, ByRef strField As String, ByRef strFieldValue As Object, Optional ByVal lngCurrentRecord As Integer = 1)
		On Error GoTo ErrorHandler
		Dim lngEndPos As Integer
		Dim lngAttributePos As Integer
		Dim p1 As String
		Dim p2 As String
		Dim p3 As String
		Dim i As Integer
		Dim lngStartPos As Integer
		Dim lngCurrentRecordEndPos As Integer
		Dim strPatch As String

        If lngCurrentRecord = 0 Then
            lngCurrentRecord = 1
        End If

        ' The Object value becomes a String by late-bound conversion.
        strPatch = strFieldValue

		If Len(strField) = 0 Then
			Exit Sub
		End If
		If Len(lngCurrentRecord) <= 0 Then
			Err.Raise(1000, "modParser.GetDatarowField", "Record Counter must be Greater than or Equal to 1.")
			Exit Sub
		End If
       
		'Get starting location of data row node
        If lngCurrentRecord > 1 Then
            lngStartPos = 0
            For i = 1 To lngCurrentRecord
                lngStartPos = InStr(lngStartPos + 1, strXML, "<z:row")
            Next
            If lngStartPos = 0 Then
                Err.Raise(1000, "modParser.SetDatarowField", "End of file has been reached.")
            End If
        Else
            lngStartPos = InStr(1, strXML, "<z:row")
        End If
		strPatch = Replace(strPatch, "&", "&amp;")
		strPatch = Replace(strPatch, ">", "&gt;")
		strPatch = Replace(strPatch, "<", "&lt;")
		strPatch = Replace(strPatch, "'", "&apos;")
		' The row's end is its first "/>", so rows must be self-closing. For record 1 the search
		' starts at the first row.
		lngCurrentRecordEndPos = InStr(lngStartPos, strXML, "/>")
		lngAttributePos = InStr(lngStartPos, strXML, " " & strField & "=")
		' A match past this row's "/>" belongs to a later row, so the field counts as absent here.
		If lngAttributePos > lngCurrentRecordEndPos Then lngAttributePos = 0
		If lngAttributePos = 0 Then
			' The new attribute goes before "/>". For example, "<z:row a='1'/>" with b = x becomes
			' "<z:row a='1' b='x'/>".
			p1 = Mid(strXML, 1, lngCurrentRecordEndPos - 1)
			p2 = Mid(strXML, lngCurrentRecordEndPos)
			p3 = p1 & " " & strField & "='" & strPatch & "'" & p2
		Else
			' The first apostrophe after the attribute opens its value, and the next one closes
			' it. The new escaped value replaces what lies between them.
			lngStartPos = InStr(lngAttributePos, strXML, "'")
			lngEndPos = InStr(lngStartPos + 1, strXML, "'")
			p1 = Mid(strXML, 1, lngStartPos)
			p2 = Mid(strXML, lngEndPos)
			p3 = p1 & strPatch & p2
		End If
		strXML = p3
		Exit Sub
ErrorHandler: 
		Err.Raise(Err.Number, "modParser.SetDatarowField", Err.Description)
	End Sub


	''' <summary>
	''' Inserts the child text just before the first closing tag of the named element, so the child
	''' becomes that element's last content. The routine does nothing on empty input, an empty name
	''' or a missing tag.
	''' </summary>
	Public Sub AppendDataSetChild(ByRef strParentXML As String, ByRef strParentDatasetName As String, ByRef strChildXML As String)
		On Error GoTo ErrorHandler
		Dim lngParentEndTagPos As Integer
		Dim p1 As String
		Dim p2 As String
        Dim p3 As String


		If Len(strParentXML) = 0 Then
			Exit Sub
		End If
		If Len(strParentDatasetName) = 0 Then
			Exit Sub
		End If
		lngParentEndTagPos = InStr(1, strParentXML, "</" & strParentDatasetName & ">")
		If lngParentEndTagPos = 0 Then
			Exit Sub
		End If
		p1 = Mid(strParentXML, 1, lngParentEndTagPos - 1)
		p2 = Mid(strParentXML, lngParentEndTagPos)
        p3 = p1 & strChildXML & p2

		strParentXML = p3

        Exit Sub
ErrorHandler: 
		Err.Raise(Err.Number, "modParser.AppendDataSetChild", Err.Description)
	End Sub
	Public Sub AppendRowLevelChild(ByRef strParentXML As String, ByRef strParentDatasetName As String, ByRef strChildXML As String, Optional ByVal lngCurrentRecord As Integer = 1)
		On Error GoTo ErrorHandler
		Dim lngParentEndTagPos As Integer
		Dim lngRowPos As Integer
		Dim lngRowEndPos As Integer
		Dim i As Integer
		Dim p1 As String
		Dim p2 As String
        Dim p3 As String

        If lngCurrentRecord = 0 Then
            lngCurrentRecord = 1
        End If
        If Len(strParentXML) = 0 Then
			Exit Sub
		End If
		If Len(strParentDatasetName) = 0 Then
			Exit Sub
		End If
		' Only checks that the dataset exists. The row search below still runs over the whole
		' string.
		lngParentEndTagPos = InStr(1, strParentXML, "</" & strParentDatasetName)
		If lngParentEndTagPos = 0 Then
			Err.Raise(1000, "modParser.GetDatarowField", "An invalid data set name has been passed.")
			Exit Sub
		End If
		' The child goes inside row lngCurrentRecord, which opens from "<z:row .../>" to
		' "<z:row ...>child</z:row>".
		For i = 1 To lngCurrentRecord
			lngRowPos = InStr(lngRowPos + 1, strParentXML, "<z:row")
		Next
		If lngRowPos = 0 Then
			Err.Raise(1000, "modParser.AppendRowLevelChild", "End of file has been reached.")
		End If
		' The row's first "/>" marks where it self-closes.
		lngRowEndPos = InStr(lngRowPos, strParentXML, "/>")
		' For example, "<z:row a='1'/>" becomes "<z:row a='1'>", then the child, then "</z:row>".
		' The +2 skips the removed "/>".
		p1 = Mid(strParentXML, 1, lngRowEndPos - 1) & ">"
		p2 = "</z:row>" & Mid(strParentXML, lngRowEndPos + 2)
        p3 = p1 & strChildXML & p2

		strParentXML = p3
		Exit Sub
ErrorHandler: 
		Err.Raise(Err.Number, "modParser.AppendRowLevelChild", Err.Description)
	End Sub
	''' <summary>
	''' Counts occurrences of "&lt;z:row". A closing "&lt;/z:row&gt;" does not match, and empty text
	''' gives 0.
	''' </summary>
	Public Function XMLRecordCount(ByRef strXML As String) As Integer
		Dim blnContinue As Boolean
		Dim lngCounter As Integer
        Dim i As Integer

		On Error GoTo ErrorHandler
		lngCounter = 1
		Do Until blnContinue
            lngCounter = InStr(lngCounter, strXML, "<z:row")
            If lngCounter > 0 Then
                i = i + 1
                ' Moving 5 past the match start puts the next search inside the matched text, so
                ' the same row is never counted twice.
                lngCounter = lngCounter + 5
                ' Stops once the position reaches the end, because nothing after it could match.
                If lngCounter >= Len(strXML) Then
                    blnContinue = True
                End If
            Else
                blnContinue = True
            End If
        Loop
        XMLRecordCount = i
        Exit Function
ErrorHandler: 
		Err.Raise(Err.Number, "modParser.RecordCount", Err.Description)
	End Function

    Public Function SafeTS(ByRef strTS As String) As String
        Dim cTS As String
        Dim i As Short
        Dim c As Short
        Dim d As Short
        ' Slots 1 to 16 are filled from the end backward. Slot 0 is never used.
        Dim ts(16) As String
        On Error GoTo ErrorHandler

        'Ignore control characters typically occur at end of TS
        c = Len(strTS)
        d = 16
        ' Scans from the last character backward and keeps only codes above 31, so control
        ' characters are dropped wherever they appear. The scan stops once 16 characters are kept.
        For i = c To 1 Step -1
            cTS = Mid(strTS, i, 1)
            If Asc(cTS) > 31 Then
                ts(d) = cTS
                d = d - 1
                If d = 0 Then Exit For
            End If
        Next
        ' Unfilled leading slots are Nothing and join as empty. For "ABC" followed by Chr(0), the
        ' result is "ABC", and longer input keeps only its last 16 printable characters.
        SafeTS = ts(1) & ts(2) & ts(3) & ts(4) & ts(5) & ts(6) & ts(7) & ts(8) & ts(9) & ts(10) & ts(11) & ts(12) & ts(13) & ts(14) & ts(15) & ts(16)
        Exit Function

ErrorHandler:
        Err.Raise(Err.Number, "modParser.GetDatarowDateField", Err.Description)
	End Function
End Module
