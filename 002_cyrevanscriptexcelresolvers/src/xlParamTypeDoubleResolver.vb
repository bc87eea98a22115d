' Maps the script member xlParamTypeDouble, read on an ExcelXlParameterDataTypeType value, to the
' integer 8. The exported resolver owns one action, created in InitializeMetadata. CanHandle gates
' that action on a zero-argument access, and Execute then records the constant on the shared
' accessor before returning it.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


''' <summary>
''' The resolver is exported under the IElementResolver contract so that a composition container can
''' pick it up.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlParamTypeDoubleResolver
    Inherits AbstractExcelResolver

#Region "action_noparam"

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlParameterDataTypeType.Id,
                        IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                    ' The test rests only on the parameter count. An access with one or more
                    ' arguments is declined with False.
                    If accessor.Has0Params Then
                        Return True
                    End If
                    Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                ' Trace: IntegerType.Result(8) is assigned to accessor.result, resolved becomes
                ' True, and accessor.result, the same value, is returned.
                Dim result = IntegerType.Result(8)
                accessor.result = result
                accessor.resolved = True
                Return accessor.result
        End Function

    End Class

#End Region

    Protected Overrides Sub InitializeMetadata()
        ' The resolver's actions live in the inherited _actions list. This resolver puts just the
        ' one StaticMember action there.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.StaticMember)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlParamTypeDouble"
        End Get
    End Property





    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlParameterDataTypeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            ' The id follows the pattern subject id plus lower-cased member name. TypeId echoes it
            ' for the instance.
            Return "excel.xlparameterdatatype.xlparamtypedouble"
        End Get
    End Property
   
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Every resolver of this kind reports the image key "constant".
            Return "constant"
        End Get
    End Property


End Class
