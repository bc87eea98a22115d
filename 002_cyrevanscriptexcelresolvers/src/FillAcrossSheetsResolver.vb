' Runs the FillAcrossSheets method on either a Sheets or a Worksheets collection, passing a range
' and optionally a fill type. Two nested actions with the same Execute logic handle the two
' collection types, and CanHandle picks between them by the preceding result's TypeId.
' InitializeMetadata gives each action its own Range and Type parameter objects and registers the
' actions in order. The method call produces no value, so the declared result type is EmptyType.
' Execute instead hands back the collection that was acted on as the chain's current result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class FillAcrossSheetsResolver
    Inherits AbstractExcelResolver

    Public Class action_sheets_fillacrosssheets
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sheets", attributes, ExcelSheetsType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelSheetsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As [Object]
            ' For example, FillAcrossSheets(r) takes this branch with Range parsed from param1,
            ' while FillAcrossSheets(r, t) takes the next one. Zero parameters, or more than two,
            ' match neither branch: nothing is called, resolved stays unset and the existing
            ' accessor.result is returned.
            If accessor.Has1Params() Then
                Dim oo1 As Object = accessor.prev.result.Obj
                Dim Range As [Object] = ScriptUtils.ParseAccessorParam(accessor.param1)
                oo1.FillAcrossSheets(Range)
                ' The late-bound call's return is discarded. The result is set back to the
                ' collection rather than to an empty value, even though ResultTypeIds reports
                ' EmptyType.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params() Then
                Dim oo1 As Object = accessor.prev.result.Obj
                Dim Range As [Object] = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Type As [Object] = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Range and Type are passed positionally, so param1 must be the range and param2
                ' the fill type.
                oo1.FillAcrossSheets(Range, Type)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_worksheets_fillacrosssheets
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheets", attributes, ExcelWorksheetsType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This action is identical to the Sheets action apart from the TypeId accepted here,
            ' so the two Execute bodies must be kept in step when either changes.
            If (accessor.prev.result.TypeId = ExcelWorksheetsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As [Object]
            If accessor.Has1Params() Then
                Dim oo1 As Object = accessor.prev.result.Obj
                Dim Range As [Object] = ScriptUtils.ParseAccessorParam(accessor.param1)
                oo1.FillAcrossSheets(Range)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params() Then
                Dim oo1 As Object = accessor.prev.result.Obj
                Dim Range As [Object] = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Type As [Object] = ScriptUtils.ParseAccessorParam(accessor.param2)
                oo1.FillAcrossSheets(Range, Type)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim oo1 As New action_sheets_fillacrosssheets(Nothing)
        ' Each action receives separate ElementResolverParameter instances (Range2 and Type2
        ' below) rather than sharing one pair, so the two actions hold no parameter objects in
        ' common.
        Dim Range As New ElementResolverParameter("Range", ExcelRangeType.Id, False)
        oo1.Add(Range)
        ' Type is declared with the XlFillWith id. Execute still forwards whatever
        ' ParseAccessorParam returns, without checking it against that id.
        Dim Type As New ElementResolverParameter("Type", ExcelXlFillWithType.Id, False)
        oo1.Add(Type)
        _actions.Add(oo1)
        Dim oo2 As New action_worksheets_fillacrosssheets(Nothing)
        Dim Range2 As New ElementResolverParameter("Range", ExcelRangeType.Id, False)
        oo2.Add(Range2)
        Dim Type2 As New ElementResolverParameter("Type", ExcelXlFillWithType.Id, False)
        oo2.Add(Type2)
        _actions.Add(oo2)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FillAcrossSheets"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The Sheets id comes first, mirroring the registration order of the two actions.
            Return ExcelSheetsType.Id & "," & ExcelWorksheetsType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.fillacrosssheets"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fillacrosssheets"
        End Get
    End Property
End Class
