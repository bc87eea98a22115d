' Gives scripts read and write access to ShrinkToFit on three kinds of Excel subject: cell
' formats, ranges and styles. Each subject type has its own nested action, and InitializeMetadata
' registers all three. At run time, the action whose CanHandle matches the previous step's result
' type id does the work. The cell-format and range actions take any value and report the setting
' as a generic object, while the style action takes a Boolean and reports a Boolean. After a
' write, each returns the subject itself so the chain can continue.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ShrinkToFitResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()


        ' Each action is constructed with zero as its attributes and added to the inherited
        ' _actions list in the order shown.
        Dim action_cellformat_shrinktofit = New action_cellformat_shrinktofit(0)

        _actions.Add(action_cellformat_shrinktofit)


        Dim action_range_shrinktofit = New action_range_shrinktofit(0)

        _actions.Add(action_range_shrinktofit)


        Dim action_style_shrinktofit = New action_style_shrinktofit(0)

        _actions.Add(action_style_shrinktofit)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShrinkToFit"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject ids are comma-joined in the same order as the actions are registered: cell
            ' format, then range, then style.
            Return ExcelCellFormatType.Id & "," & ExcelRangeType.Id & "," & ExcelStyleType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Each distinct result type is listed once: ObjectType covers the cell-format and
            ' range actions, and BooleanType covers the style action.
            Return ObjectType.Id & "," & BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.shrinktofit"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "shrinktofit"
        End Get
    End Property


    Public Class action_cellformat_shrinktofit
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("cellformat", attributes, ExcelCellFormatType.Id, ObjectType.Id)

        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            ' Only a previous result typed as an Excel cell format is accepted here; ranges and
            ' styles are left to their own actions.
            If (accessor.prev.result.TypeId = ExcelCellFormatType.Id) Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then


                ' Any value kind is taken here, unlike the style action, which reads BooleanVal.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim this = accessor.prev.result.Obj

                this.ShrinkToFit = value

                ' Returning the subject rather than the assigned value keeps the chain on the cell
                ' format.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else


                Dim this = accessor.prev.result.Obj

                Dim result_raw = this.ShrinkToFit
                ' The raw value is wrapped as ObjectType, so its type id does not mark it as a
                ' Boolean.
                accessor.result = ObjectType.Result(result_raw)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function


    End Class ' action_cellformat_shrinktofit

    Public Class action_range_shrinktofit
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)

        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then


                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim this = accessor.prev.result.Obj

                this.ShrinkToFit = value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else


                Dim this = accessor.prev.result.Obj

                Dim result_raw = this.ShrinkToFit
                ' The wrapping is the same generic one as in the cell-format action; only the
                ' subject type checked in CanHandle differs.
                accessor.result = ObjectType.Result(result_raw)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function


    End Class ' action_range_shrinktofit

    Public Class action_style_shrinktofit
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("style", attributes, ExcelStyleType.Id, BooleanType.Id)

        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.prev.result.TypeId = ExcelStyleType.Id) Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then


                ' Styles read the script value through BooleanVal before unquoting, so their input
                ' kind differs from the other two actions.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim this = accessor.prev.result.Obj

                this.ShrinkToFit = value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else


                Dim this = accessor.prev.result.Obj

                Dim result_raw = this.ShrinkToFit
                ' The style read is typed Boolean, matching the result type given to the base
                ' constructor.
                accessor.result = BooleanType.Result(result_raw)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function


    End Class ' action_style_shrinktofit

End Class ' ShrinkToFitResovler
