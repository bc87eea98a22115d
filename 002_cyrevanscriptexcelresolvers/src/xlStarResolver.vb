' Gives the script name xlStar, read on the Excel constants subject, the integer value 5. MEF
' discovers the class through its IElementResolver export, and InitializeMetadata registers one
' read-only action. For a call with no parameters, that action stores the wrapped value on the
' accessor and flags it resolved.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlStarResolver : Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.READ_ONLY)
        ' This is the only action this class registers.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlStar"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Must match the subject type id given to the action constructor.
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' TypeId serves this key as well.
            Return "excel.constants.xlstar"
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
            ' Only parameterless calls are accepted.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim resultValue As Result
            ' No other resolver in this set returns 5.
            resultValue = IntegerType.Result(5)
            accessor.result = resultValue
            ' Resolved is set only after the result is stored.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
