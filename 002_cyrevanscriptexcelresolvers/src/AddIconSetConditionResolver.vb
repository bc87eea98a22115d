' Makes the format-conditions AddIconSetCondition call available to scripts. The resolver
' registers one action with no parameters. That action handles an access when the previous element
' resolved to a format-conditions collection. It calls AddIconSetCondition with no arguments and
' stores the return as a generic object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' http://msdn.microsoft.com/en-us/library/office/ff198118(v=office.15).aspx
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class AddIconSetConditionResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()

        '''<method name="formatconditions.addiconsetcondition.?.?0">
        Dim action1 As New action_formatconditions_addiconsetcondition(0)
        ' No parameters are attached before the action is added, which matches the zero-argument
        ' call in Execute.
        _actions.Add(action1)

    End Sub



    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddIconSetCondition"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelFormatConditionsType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addiconsetcondition"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addiconsetcondition"
        End Get
    End Property

    Class action_formatconditions_addiconsetcondition
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("formatconditions", attributes, ExcelFormatConditionsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatConditionsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Any arguments written in the script are not read here; the call is always made with
            ' none.
            Dim pformatconditions = accessor.prev.result.Obj

            Dim ret = pformatconditions.AddIconSetCondition()
            ' The result is wrapped with ObjectType, so the next element in the chain sees the
            ' generic object type id, not a format-condition type.
            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
