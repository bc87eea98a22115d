' Resolves the script name xlSystem, used on the Excel constants subject, to the integer 1. The
' class is a MEF-exported IElementResolver, and InitializeMetadata registers its one nested
' action. That action accepts only parameterless calls and leaves the wrapped value and a resolved
' flag on the accessor.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlSystemResolver : Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.READ_ONLY)
        ' This is the only action this class registers, and it is flagged READ_ONLY.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlSystem"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Must equal the result type id given to the action constructor.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' TypeId returns this key, keeping the shared and instance ids equal.
            Return "excel.constants.xlsystem"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


    Public Class action_noparam : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any argument makes this action decline.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim resultValue As Result
            ' Shares the value 1 with xlSolid, xlSquare and xlTiled, so the value alone does not
            ' identify the name.
            resultValue = IntegerType.Result(1)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
