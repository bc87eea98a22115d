Imports cyrevan.script.common
Imports System.ComponentModel.Composition
Imports cyrevan.script.office.excel

''' <summary>
''' MEF discovers this resolver through the IElementResolver export, so nothing has to reference
''' the class directly for it to be loaded.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class OpenTextResolver
    Inherits AbstractExcelResolver
    'Workbooks Method (Excel)
    'Opens a text file and displays the Text Import Wizard to guide you in setting options that determine how the file is parsed and 
    ' into the workbook.
    'Syntax
    'expression. OpenText (Filename, Origin, StartRow, DataType, TextQualifier, ConsecutiveDelimiter, _
    'Tab, Semicolon, Comma, Space, Other, OtherChar, FieldInfo, TextVisualLayout, DecimalSeparator, _
    'ThousandsSeparator, TrailingMinusNumbers, Local)
    'expression A variable that represents a Workbooks object.
    'Parameters
    'Name Required/Optional Data type Description
    'Filename Optional Variant The name of the file to open.
    'Origin Optional Variant The origin of the text. It can be one of these XlPlatform constants: xlMacintosh, xlWindows, or xlMSDOS. If this argument is omitted, the method uses the current setting of the File Origin option in the Text Import Wizard.
    'StartRow Optional Variant The row number at which to start parsing text.
    'DataType Optional Variant Specifies how columns of data are parsed. If DataType is xlDelimited (the default), the text file is considered to be delimited; the delimiters are specified by the arguments Tab, Semicolon, Comma, Space, Other, and OtherChar.
    'TextQualifier Optional XlTextQualifier Specifies the text qualifier. Can be any one of the following XlTextQualifier constants: xlTextQualifierDoubleQuote (default), xlTextQualifierSingleQuote, or xlTextQualifierNone.
    'ConsecutiveDelimiter Optional Variant True to have consecutive delimiters considered one delimiter. The default value is False.
    'Tab Optional Variant Set this argument to True if the tab character is one of the delimiters. The default value is False. Unlike the Tab check box in the Text Import Wizard, this setting applies to the clipboard as well as to files. When the add-in is in use, this parameter refers to the clipboard.
    'Semicolon Optional Variant Set this argument to True if the semicolon character is one of the delimiters. The default value is False. Unlike the Semicolon check box in the Text Import Wizard, this setting applies to the clipboard as well as to files. When the add-in is in use, this parameter refers to the clipboard.
    'Comma Optional Variant Set this argument to True if the comma character is one of the delimiters. The default value is False. Unlike the Comma check box in the Text Import Wizard, this setting applies to the clipboard as well as to files. When the add-in is in use, this parameter refers to the clipboard.
    'Space Optional Variant Set this argument to True if space is one of the delimiters. The default value is False. Unlike the Space check box in the Text Import Wizard, this setting applies to the clipboard as well as to files. When the text add-in is in use, this parameter refers to the clipboard.
    'Other Optional Variant True to specify a character as the delimiter. Set this argument to True if one of the delimiters is the character specified by the OtherChar argument. The default value is False. Unlike the Other check box in the Text Import Wizard, this setting applies to the clipboard as well as to files. When the add-in is in use, this parameter refers to the clipboard.
    'OtherChar Optional Variant The delimiter character. This argument is used only if the Other argument is True. If more than one character is specified, only the first is used; all others are ignored.
    'FieldInfo Optional Variant An array of two-element arrays, with each two-element array specifying the conversion options for a particular column. The first element is the column number (1-based), and the second element is one of the XlColumnDataType constants describing how the column is parsed. If FieldInfo is omitted, the default conversion is applied.
    'TextVisualLayout Optional Variant The platform-specific setting for the text visual layout. Can be True for "Text right-to-left" or False for "Text left-to-right."
    'DecimalSeparator Optional Variant The platform-specific setting for the decimal separator.
    'ThousandsSeparator Optional Variant The platform-specific setting for the thousands separator.
    'TrailingMinusNumbers Optional Variant Specifies the trailing minus number interpretation. True to interpret "1-" as -1.
    'Local Optional Variant True to have the text file parsed using the language and regional settings of Microsoft Excel. The default value is False, which causes English to be used.



    Protected Overrides Sub InitializeMetadata()
        ' A single action carries all eighteen parameters. Each branch in Execute uses the
        ' leading part of this list.
        Dim opentext As New action_workbooks_opentext(0)
        ' The order of these Add calls is the positional order of the Excel call. Execute
        ' hands the n-th script argument to the n-th OpenText parameter, so moving or
        ' inserting an entry here would mislabel every argument after it. Filename is 1st,
        ' Comma 9th, OtherChar 12th and Local 18th.
        opentext.Add(New ElementResolverParameter("Filename", StringType.Id, False))
        opentext.Add(New ElementResolverParameter("Origin", ObjectType.Id, False))
        opentext.Add(New ElementResolverParameter("StartRow", ObjectType.Id, False))
        opentext.Add(New ElementResolverParameter("DataType", ObjectType.Id, False))
        ' Filename is the only string-typed parameter and TextQualifier the only one using the
        ' Excel XlTextQualifier type. The remaining sixteen are ObjectType, matching the
        ' Variant parameters of the Excel method.
        opentext.Add(New ElementResolverParameter("TextQualifier", ExcelXlTextQualifierType.Id, False))
        opentext.Add(New ElementResolverParameter("ConsecutiveDelimiter", ObjectType.Id, False))
        opentext.Add(New ElementResolverParameter("Tab", ObjectType.Id, False))
        opentext.Add(New ElementResolverParameter("Semicolon", ObjectType.Id, False))
        opentext.Add(New ElementResolverParameter("Comma", ObjectType.Id, False))
        opentext.Add(New ElementResolverParameter("Space", ObjectType.Id, False))
        opentext.Add(New ElementResolverParameter("Other", ObjectType.Id, False))
        opentext.Add(New ElementResolverParameter("OtherChar", ObjectType.Id, False))
        opentext.Add(New ElementResolverParameter("FieldInfo", ObjectType.Id, False))
        opentext.Add(New ElementResolverParameter("TextVisualLayout", ObjectType.Id, False))
        opentext.Add(New ElementResolverParameter("DecimalSeparator", ObjectType.Id, False))
        opentext.Add(New ElementResolverParameter("ThousandsSeparator", ObjectType.Id, False))
        opentext.Add(New ElementResolverParameter("TrailingMinusNumbers", ObjectType.Id, False))
        opentext.Add(New ElementResolverParameter("Local", ObjectType.Id, False))
        _actions.Add(opentext)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            ' Matches the Excel method name that Execute calls.
            Return "OpenText"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbooksType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' EmptyType reflects that the Excel method returns nothing, even though Execute
            ' passes the Workbooks object on as the accessor result.
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the key can be read without an instance of the resolver.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.opentext"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Returning the shared Id keeps the instance TypeId and the static excel.opentext
            ' key from drifting apart.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "opentext"
        End Get
    End Property

    Public Class action_workbooks_opentext
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result type ids here match SubjectTypeIds and ResultTypeIds on
            ' the resolver. Changing one side without the other leaves the action and its
            ' resolver disagreeing.
            MyBase.New("workbooks", attributes, ExcelWorkbooksType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The action applies only when the previous step produced the Excel Workbooks
            ' type, the same id returned by SubjectTypeIds. Any other subject type gives
            ' False.
            If accessor.prev.result.TypeId = ExcelWorkbooksType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' The branches are tried from one parameter upward. The first whose HasNParams check
        ''' is true makes the call and returns, so no later branch runs. Every branch repeats
        ''' the same steps after the call, so a change to one has to be copied to all eighteen.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Each branch passes a consecutive run p1..pN, so a script can leave off trailing
            ' arguments but cannot skip one in the middle. To set Comma, the 9th, a script has
            ' to supply all nine from Filename on. Arguments left off are not passed at all,
            ' and Excel applies its own defaults to them.
            If accessor.Has1Params Then
                Dim o = accessor.prev.result.Obj
                ' All arguments are parsed before the call. If parsing any of them throws,
                ' OpenText is never reached and no file is opened.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                o.OpenText(p1)

                ' Workbooks.OpenText returns no value, so the opened workbook is not handed
                ' back. The result stays the Workbooks object from the previous step.
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If



            If accessor.Has2Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                o.OpenText(p1, p2)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If



            If accessor.Has3Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                o.OpenText(p1, p2, p3)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If



            If accessor.Has4Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                o.OpenText(p1, p2, p3, p4)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If



            If accessor.Has5Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                o.OpenText(p1, p2, p3, p4, p5)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If


            If accessor.Has6Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                o.OpenText(p1, p2, p3, p4, p5, p6)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If


            If accessor.Has7Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                o.OpenText(p1, p2, p3, p4, p5, p6, p7)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If


            If accessor.Has8Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                o.OpenText(p1, p2, p3, p4, p5, p6, p7, p8)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has9Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                o.OpenText(p1, p2, p3, p4, p5, p6, p7, p8, p9)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has10Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                o.OpenText(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has11Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                o.OpenText(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has12Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                o.OpenText(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has13Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                o.OpenText(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has14Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                o.OpenText(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has15Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                o.OpenText(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has16Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                o.OpenText(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has17Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                o.OpenText(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has18Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim p10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim p11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim p12 = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim p13 = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim p14 = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim p15 = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim p16 = ScriptUtils.ParseAccessorParam(accessor.param16)
                Dim p17 = ScriptUtils.ParseAccessorParam(accessor.param17)
                Dim p18 = ScriptUtils.ParseAccessorParam(accessor.param18)
                o.OpenText(p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            ' Reached only when no HasNParams check matched. OpenText is not called, resolved
            ' is left as it was, and the accessor's current result is returned unchanged.
            Return accessor.result
        End Function
    End Class
End Class
