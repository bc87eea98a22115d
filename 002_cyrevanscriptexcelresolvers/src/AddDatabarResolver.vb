' Provides the AddDatabar script element for Excel FormatConditions values. Its action takes no
' arguments, calls AddDatabar late bound on the previous step's object, and wraps whatever comes
' back as a generic Object result. InitializeMetadata adds the action without any parameters, so
' Execute reads none.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class AddDatabarResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_formatconditions_adddatabar As New action_formatconditions_adddatabar(Nothing)

        ' No parameters are added, and Execute reads none, so any arguments the accessor carries
        ' are ignored.
        _actions.Add(action_formatconditions_adddatabar)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddDatabar"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelFormatConditionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is declared as a generic object rather than a specific Excel type, and
            ' Execute wraps its value with ObjectType to match.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.adddatabar"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "adddatabar"
        End Get
    End Property

    Public Class action_formatconditions_adddatabar
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("formatconditions", attributes, ExcelFormatConditionsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Only a FormatConditions value from the previous step qualifies.
            If accessor.prev.result.TypeId = ExcelFormatConditionsType.Id Then Return True
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim sp As Object = accessor.prev.result.Obj
            ' sp is typed Object, so this call is late bound, and any failure in it propagates out
            ' of Execute as an exception.
            Dim formatcondition As Object = sp.AddDatabar()

            accessor.result = ObjectType.Result(formatcondition)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
