' Exposes "UnlockedFormulaCells" as a boolean that can be read and written on Excel error-checking
' options. The one registered action accepts only a previous result of the error-checking-options
' type. Execute chooses between writing and reading by accessor.isSettingValue, and either branch
' ends by storing a result and flagging the element as resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.resolvers.Parameters

<Export(GetType(IElementResolver))>
Public Class UnlockedFormulaCellsResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "UnlockedFormulaCells"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelErrorCheckingOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The declared result is boolean, which is what the read branch produces. A write
            ' instead returns the options object.
            Return BooleanType.Id
        End Get
    End Property

    Shared ReadOnly Property Id As String
        Get
            Return "excel.unlockedformulacells"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "unlockedformulacells"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()

        Dim o = New action_errorcheckingoptions_unlockedformulacells(ResolverActionAttributes.None)
        _actions.Add(o)
    End Sub

    Public Class action_errorcheckingoptions_unlockedformulacells
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("errorcheckingoptions", attributes, ExcelErrorCheckingOptionsType.Id, BooleanType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelErrorCheckingOptionsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' The assignment form and the read form of the script element both reach this single
            ' Execute, and this flag tells them apart.
            If accessor.isSettingValue Then

                    ' The incoming boolean value is passed through ScriptUtils.UndoubleQuotes and
                    ' held as a String before it is assigned to the property.
                    Dim v1 As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                    Dim cret = accessor.prev.result.Obj

                    cret.UnlockedFormulaCells = v1

                    ' After a write the element's result stays the options object itself, rather
                    ' than the new value.
                    accessor.result = accessor.prev.result

                    accessor.resolved = True

            Else
                    Dim cret = accessor.prev.result.Obj

                    ' Reads the current setting straight from the options object held by the
                    ' previous step.
                    Dim nret = cret.UnlockedFormulaCells

                    ' Wraps the value in a boolean-typed result so later steps see the BooleanType
                    ' id.
                    accessor.result = BooleanType.Result(nret)

                    accessor.resolved = True

            End If

            Return accessor.result
        End Function

    End Class

End Class
