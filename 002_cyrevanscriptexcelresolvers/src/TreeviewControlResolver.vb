' Exposes the TreeviewControl of an Excel cube field as a read-only step that yields a typed
' treeview control result. Because that result type is ExcelTreeviewControlType, resolvers
' registered for that type can handle the next step of the chain. A single parameterless action is
' registered. It runs once CanHandle sees a cube field result from the previous accessor step.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class TreeviewControlResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' No parameters are added; the control is reached as a plain property.
        Dim a_treeviewcontrol As New action_cubefield_treeviewcontrol(Nothing)
        Me._actions.Add(a_treeviewcontrol)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TreeviewControl"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelCubeFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' A specific Excel type, unlike the generic object result used by Transpose and
            ' Trendlines.
            Return ExcelTreeviewControlType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.treeviewcontrol"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "treeviewcontrol"
        End Get
    End Property


    Class action_cubefield_treeviewcontrol : Inherits ElementResolverAction


        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, ExcelTreeviewControlType.Id)

        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only cube field results are accepted.
            If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute has no isSettingValue branch, so it reads the property whether or not the
            ' accessor is assigning.
            Dim src_obj = accessor.prev.result.Obj
            Dim res_val = src_obj.TreeviewControl

            ' Wrapping with ExcelTreeviewControlType.Result tags the value with the type id that
            ' later steps check.
            accessor.result = ExcelTreeviewControlType.Result(res_val)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
