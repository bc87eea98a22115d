' Lets script read and set the ManualUpdate flag of an Excel pivot table, through one resolver
' exported to MEF as an IElementResolver. Its action accepts a previous result typed
' ExcelPivotTableType.Id. When the accessor is setting a value, Execute assigns the property by
' late binding and returns the pivot table so the chain stays on it. Otherwise it reads the
' property and wraps it with BooleanType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ManualUpdateResolver
    Inherits AbstractExcelResolver

    Public Class action_pivottable_manualupdate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, _
                        BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The match depends only on the previous result's type id, and accessor.prev is used
            ' without a null check.
            If (accessor.prev.result.TypeId = ExcelPivotTableType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then
                ' BooleanVal is unquoted and kept as a String. Conversion to the property's type
                ' is left to the late-bound assignment.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim srcObj As Object = accessor.prev.result.Obj
                ' Resolved at run time on the Object-typed subject, so a subject without
                ' ManualUpdate fails here rather than at compile time.
                srcObj.ManualUpdate = val
                ' An assignment returns the pivot table, not the Boolean declared for reads, so a
                ' following element still acts on the table.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim srcObj As Object = accessor.prev.result.Obj
                Dim retVal As Object = srcObj.ManualUpdate
                ' Wrapped so its type id equals BooleanType.Id, as declared in the constructor and
                ' in ResultTypeIds.
                accessor.result = BooleanType.Result(retVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim pivotTableAction As New action_pivottable_manualupdate(ResolverActionAttributes.None)
        Me._actions.Add(pivotTableAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ManualUpdate"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.manualupdate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "manualupdate"
        End Get
    End Property

End Class
