' Gives scripts read and write access to VisibleItemsList on an Excel pivot field. One action
' carries both getter and setter attributes and branches on accessor.isSettingValue. A write takes
' the script's AnyVal, passes it through ScriptUtils.UndoubleQuotes and assigns it to the pivot
' field. A read wraps the current value as a generic object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolver for Excel VisibleItemsList element
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class VisibleItemsListResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim acc = New action_pivotfield_visibleitemslist(ResolverActionAttributes.getter Or ResolverActionAttributes.setter)
        _actions.Add(acc)
    End Sub

    Public Class action_pivotfield_visibleitemslist
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a preceding result with the pivot field type id is accepted; every other
            ' subject returns False.
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then


                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                'setting value

                Dim obj = accessor.prev.result.Obj
                obj.VisibleItemsList = v

                ' After assignment, the accessor's result stays the pivot field rather than the
                ' assigned list, so any following element in the chain still targets the field.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'getting value
                Dim obj = accessor.prev.result.Obj
                Dim r = obj.VisibleItemsList

                ' The read value is wrapped with ObjectType, the single id declared in
                ' ResultTypeIds, so no typed wrapper is applied to the list.
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "VisibleItemsList"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Evaluates to "excel.visibleitemslist", the same string TypeId returns.
            Return "excel." & "visibleitemslist"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "visibleitemslist"
        End Get
    End Property
End Class
