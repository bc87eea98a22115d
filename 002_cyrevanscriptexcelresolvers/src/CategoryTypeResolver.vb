' Maps a CategoryType member on values typed ExcelAxisType to the script engine; it reads the
' member as an ExcelXlCategoryTypeType result and also accepts assignments. The resolver is
' discovered through the Export attribute and registers one action in InitializeMetadata. The
' engine consults that action's CanHandle with the previous step and then calls Execute, which
' reaches the member by late binding on the wrapped object. An assignment returns the axis result
' instead of the new value.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.img
Imports cyrevan.script.engine
Imports cyrevan.script.excel.helpers

<Export(GetType(IElementResolver))>
Public Class CategoryTypeResolver
Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_axis_categorytype As New action_axis_categorytype(ResolverActionAttributes.None)
        _actions.Add(action_axis_categorytype)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CategoryType"
        End Get
    End Property

    ''' <summary>
    ''' A single subject type, so there is no comma-joined list like the one used by resolvers with
    ''' several actions.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlCategoryTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.categorytype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CategoryTypeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "categorytype"
        End Get
    End Property

    Public Class action_axis_categorytype
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, ExcelXlCategoryTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a previous result typed ExcelAxisType is accepted; the check looks at nothing
            ' else on the accessor.
            If (accessor.prev.result.TypeId = ExcelAxisType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The assigned value comes from AnyVal and is unquoted into a String. Any
                ' conversion to the member's own type happens inside the late-bound assignment.
                Dim newVal As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                Dim subject As Object = accessor.prev.result.Obj
                subject.CategoryType = newVal

                ' Returning the axis result keeps a chained access on the axis.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj
                ' On a read, the raw value is wrapped by ExcelXlCategoryTypeType.Result, matching
                ' ResultTypeIds.
                Dim retVal As Object = subject.CategoryType
                accessor.result = ExcelXlCategoryTypeType.Result(retVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
