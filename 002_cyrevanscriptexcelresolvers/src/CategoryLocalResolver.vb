' Resolves the CategoryLocal element for Excel Name objects through a single action that reads or
' writes the CategoryLocal property by late binding. The resolver advertises ExcelNameType as its
' only subject and StringType as its only result. The action accepts a step only when the previous
' result carries ExcelNameType.Id. A read wraps the property as a StringType result, while a write
' assigns the unquoted string and hands back the previous result so the chain stays on the same
' Name.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CategoryLocalResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' A single action is registered with Nothing for its attributes, matching the single
        ' subject id in SubjectTypeIds.
        _actions.Add(New action_name_categorylocal(Nothing))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CategoryLocal"
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.categorylocal"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelNameType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "categorylocal"
        End Get
    End Property

    ' Name: name as string
    Public Class action_name_categorylocal
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("name", attributes, ExcelNameType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' accessor.prev and its result must not be Nothing, or this comparison throws
            ' NullReferenceException.
            If accessor.prev.result.TypeId = ExcelNameType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' CategoryLocal is resolved by name at run time, so a subject lacking that member raises
        ''' MissingMemberException.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                ' Excel.Name
                Dim subject As Object = accessor.prev.result.Obj

                ' store string -> Excel.Name
                subject.CategoryLocal = value

                ' Return same object to enable drill-down functionality for script
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Excel.Name
                Dim subject As Object = accessor.prev.result.Obj

                ' Excel.Name -> String
                Dim result As String = subject.CategoryLocal

                ' Convert to String
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

End Class
