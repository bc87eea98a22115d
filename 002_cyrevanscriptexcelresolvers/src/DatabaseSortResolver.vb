' Maps a pivot field's DatabaseSort flag to a script element that can be read or assigned. The
' single action accepts only pivot-field subjects. When the accessor is setting a value, Execute
' writes the flag and returns the pivot field. Otherwise it reads the flag and wraps it as a
' BooleanType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

<Export(GetType(IElementResolver))>
Public Class DatabaseSortResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_pivotfield_databasesort(0)
                _actions.Add(action)

    End Sub

    Public Class action_pivotfield_databasesort
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

        If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
          Return True
        End If
        Return False

    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

      If accessor.isSettingValue Then
        ' The value is taken as BooleanVal and turned into text by CStr. For True, CStr yields
        ' "True", and that string is what UndoubleQuotes receives before the assignment.
        Dim s As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
              Dim obj = accessor.prev.result.Obj
              obj.DatabaseSort = s
        ' An assignment hands back the pivot field subject rather than a Boolean.
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
              Dim obj = accessor.prev.result.Obj
              Dim result = obj.DatabaseSort

        ' A read wraps whatever DatabaseSort returns in BooleanType, matching the declared result
        ' type.
        accessor.result = BooleanType.Result(result)
        accessor.resolved = True
      End If
      Return accessor.result

    End Function


    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DatabaseSort"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared key for the resolver; TypeId returns it.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.databasesort"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return DatabaseSortResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "databasesort"
        End Get
    End Property

End Class
