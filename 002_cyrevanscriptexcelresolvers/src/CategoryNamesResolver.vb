' Resolves the CategoryNames element for Excel Axis objects, with one action that reads or writes
' the CategoryNames property through late binding. CanHandle accepts a step only when the previous
' result has ExcelAxisType.Id. A read wraps the raw property value with ObjectType.Result, while a
' write converts the incoming value to a string and returns the previous axis result so further
' elements apply to the same axis.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CategoryNamesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' The only registered action, created with Nothing for its attributes, which matches the
        ' single subject and result ids advertised below.
        _actions.Add(New action_axis_categorynames(Nothing))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CategoryNames"
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.categorynames"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "categorynames"
        End Get
    End Property

    ' Axes: axis as object
    Public Class action_axis_categorynames
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' accessor.prev and its result must not be Nothing, or this comparison throws
            ' NullReferenceException.
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' AnyVal goes through UndoubleQuotes into a String local, so a write always
                ' assigns one string even though a read returns CategoryNames as an Object.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                ' Excel.Axis
                Dim subject As Object = accessor.prev.result.Obj

                ' store string -> Excel.Axis
                subject.CategoryNames = value

                ' Return same object to enable drill-down functionality for script
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Excel.Axis
                Dim subject As Object = accessor.prev.result.Obj

                ' Excel.Axis -> Object
                Dim result As Object = subject.CategoryNames

                ' Convert to Object
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

End Class
