' Adds a PasteSpecial operation to the script language for Excel ranges and worksheets, and
' exports it so the host can find it as an IElementResolver. InitializeMetadata builds one action
' per subject type, lists each action's named parameters in the order Excel's PasteSpecial takes
' them, and stores both actions in _actions. At run time an action's CanHandle checks the type id
' of the preceding element's result. Execute then parses up to four (range) or seven (worksheet)
' arguments and calls PasteSpecial on that result's object. The range action returns the call's
' value as an object result, while the worksheet action passes the worksheet result on so a chain
' can keep working on the same sheet.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute registers this class under the IElementResolver contract, so a composition
''' container that imports that contract picks up the resolver without it being named anywhere else.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class PasteSpecialResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Handles PasteSpecial when the element before it in the chain produced an Excel range.
    ''' </summary>
    Public Class action_range_pastespecial : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", _
                       attributes, _
                       ExcelRangeType.Id, _
                       ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Selection rests only on the previous element's result type, so a range result always
        ''' matches here, whatever the argument count.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Arguments are positional, so their order must match the parameters added in
        ''' InitializeMetadata. For example, two arguments take the Has2Params branch and fill Paste
        ''' and Operation, and Excel's own defaults apply to SkipBlanks and Transpose.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' At most one of the HasNParams checks is expected to hold. A call with more than four
            ' arguments matches no branch here, so PasteSpecial is not called, resolved is left
            ' untouched, and whatever accessor.result already held is returned.
            If (accessor.Has0Params) Then
                With accessor.prev.result.Obj
                    ' The range's PasteSpecial returns a value, which is wrapped as an ObjectType
                    ' result so later elements see it as a plain object.
                    Dim r = .PasteSpecial()
                    accessor.result = ObjectType.Result(r)
                    accessor.resolved = True
                End With
            ElseIf (accessor.Has1Params) Then
                With accessor.prev.result.Obj
                    ' Each raw accessor parameter goes through ScriptUtils.ParseAccessorParam
                    ' before it reaches Excel, so every argument count is converted the same way.
                    Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim r = .PasteSpecial(p1)
                    accessor.result = ObjectType.Result(r)
                    accessor.resolved = True
                End With
            ElseIf (accessor.Has2Params) Then
                With accessor.prev.result.Obj
                    Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim r = .PasteSpecial(p1, p2)
                    accessor.result = ObjectType.Result(r)
                    accessor.resolved = True
                End With
            ElseIf (accessor.Has3Params) Then
                With accessor.prev.result.Obj
                    Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim r = .PasteSpecial(p1, p2, p3)
                    accessor.result = ObjectType.Result(r)
                    accessor.resolved = True
                End With
            ElseIf (accessor.Has4Params) Then
                With accessor.prev.result.Obj
                    Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                    Dim r = .PasteSpecial(p1, p2, p3, p4)
                    accessor.result = ObjectType.Result(r)
                    accessor.resolved = True
                End With
            End If
            ' The value returned here is the same one stored on the accessor, so callers can read
            ' the result from either place.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles PasteSpecial when the previous element's result is an Excel worksheet. It supports
    ''' up to seven positional arguments, one per parameter added for it in InitializeMetadata.
    ''' </summary>
    Public Class action_worksheet_pastespecial : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", _
                       attributes, _
                       ExcelWorksheetType.Id, _
                       EmptyType.Id)
        End Sub

        ''' <summary>
        ''' The check mirrors the range action but uses the worksheet type id. Because the two ids
        ''' differ, exactly one of the two actions can match a given previous result.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Here PasteSpecial's return value is ignored. Each branch sets the result to the previous
        ''' worksheet result, so the next element in the chain still operates on that worksheet.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If (accessor.Has0Params) Then
                With accessor.prev.result.Obj
                    .PasteSpecial()
                    ' Reusing prev.result keeps the worksheet's type id, so a following action's
                    ' CanHandle that tests for ExcelWorksheetType still matches.
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                End With
            ElseIf (accessor.Has1Params) Then
                With accessor.prev.result.Obj
                    Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                    .PasteSpecial(p1)
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                End With
            ElseIf (accessor.Has2Params) Then
                With accessor.prev.result.Obj
                    Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                    .PasteSpecial(p1, p2)
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                End With
            ElseIf (accessor.Has3Params) Then
                With accessor.prev.result.Obj
                    Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                    .PasteSpecial(p1, p2, p3)
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                End With
            ElseIf (accessor.Has4Params) Then
                With accessor.prev.result.Obj
                    Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                    ' With four arguments the values go to Format, Link, DisplayAsIcon and
                    ' IconFileName, and the remaining icon and formatting options are left to
                    ' Excel.
                    .PasteSpecial(p1, p2, p3, p4)
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                End With
            ElseIf (accessor.Has5Params) Then
                With accessor.prev.result.Obj
                    Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                    Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                    .PasteSpecial(p1, p2, p3, p4, p5)
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                End With
            ElseIf (accessor.Has6Params) Then
                With accessor.prev.result.Obj
                    Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                    Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                    Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                    .PasteSpecial(p1, p2, p3, p4, p5, p6)
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                End With
            ElseIf (accessor.Has7Params) Then
                With accessor.prev.result.Obj
                    Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                    Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                    Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                    Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                    .PasteSpecial(p1, p2, p3, p4, p5, p6, p7)
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                End With
            End If
            ' If more than seven arguments are given, no branch runs and accessor.result is
            ' returned unchanged.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Builds the resolver's actions. The parameter lists added here describe the arguments that
    ''' the matching Execute branches pass positionally, so adding, removing or reordering a
    ''' parameter changes which Excel argument a script value lands in.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim rangeAction As New action_range_pastespecial(0)
        With rangeAction
            ' The range parameters follow Excel's Range.PasteSpecial order: Paste, Operation,
            ' SkipBlanks, Transpose. That order matches p1 to p4 in
            ' action_range_pastespecial.Execute.
            .Add(New ElementResolverParameter("Paste", _
                                              ExcelXlPasteTypeType.Id, _
                                              False))
            .Add(New ElementResolverParameter("Operation", _
                                              ExcelXlPasteSpecialOperationType.Id, _
                                              False))
            .Add(New ElementResolverParameter("SkipBlanks", _
                                              ObjectType.Id, _
                                              False))
            .Add(New ElementResolverParameter("Transpose", _
                                              ObjectType.Id, _
                                              False))
            ' The action is added to the inherited _actions collection only after all four
            ' parameters are attached.
            Me._actions.Add(rangeAction)
        End With
        Dim worksheetAction As New action_worksheet_pastespecial(0)
        With worksheetAction
            ' The worksheet parameters follow Excel's Worksheet.PasteSpecial order, from Format
            ' through NoHTMLFormatting. That order matches p1 to p7 in
            ' action_worksheet_pastespecial.Execute.
            .Add(New ElementResolverParameter("Format", _
                                              ObjectType.Id, _
                                              False))
            .Add(New ElementResolverParameter("Link", _
                                              ObjectType.Id, _
                                              False))
            .Add(New ElementResolverParameter("DisplayAsIcon", _
                                              ObjectType.Id, _
                                              False))
            .Add(New ElementResolverParameter("IconFileName", _
                                              ObjectType.Id, _
                                              False))
            .Add(New ElementResolverParameter("IconIndex", _
                                              ObjectType.Id, _
                                              False))
            .Add(New ElementResolverParameter("IconLabel", _
                                              ObjectType.Id, _
                                              False))
            .Add(New ElementResolverParameter("NoHTMLFormatting", _
                                              ObjectType.Id, _
                                              False))
            Me._actions.Add(worksheetAction)
        End With
    End Sub

    ''' <summary>
    ''' The name by which scripts refer to this operation; both actions are reached through it.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PasteSpecial"
        End Get
    End Property

    ''' <summary>
    ''' Lists both subject types as one comma-joined string, one entry for each action added in
    ''' InitializeMetadata.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id & "," & _
                ExcelWorksheetType.Id
        End Get
    End Property

    ''' <summary>
    ''' Only ObjectType is listed, although the worksheet action returns the worksheet result it was
    ''' given.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary> A string value that identifies the resolver. </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pastespecial"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so the instance and static identifiers cannot drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id()
        End Get
    End Property

    ''' <summary>
    ''' The key used to pick an image for this resolver.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pastespecial"
        End Get
    End Property
End Class
