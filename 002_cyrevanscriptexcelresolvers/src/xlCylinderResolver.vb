' Resolves xlCylinder, reached from a value of ExcelXlBarShapeType, to the integer 3. The class is
' exported to MEF as an IElementResolver. InitializeMetadata adds one action, and that action
' matches only a reference without arguments. Its Execute wraps 3 with IntegerType.Result, stores
' it on the accessor, marks the accessor resolved and returns the same object.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' 圆柱体。
<Export(GetType(IElementResolver))>
Public Class xlCylinderResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' NeedExpand is passed here, while the XlBorderWeight and XlBordersIndex type resolvers
        ' pass None.
        Dim a_noparam = New action_noparam(ResolverActionAttributes.NeedExpand)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCylinder"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBarShapeType.Id
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns this same string, so the shared and instance ids always agree.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlbarshape.xlcylinder"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBarShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A reference with one or more arguments gets False, and no other action is added here
            ' to take it.
            If accessor.Has0Params = True Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Setting result before resolved means the accessor never reports resolved without a value
        ''' present.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r = IntegerType.Result(3)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
