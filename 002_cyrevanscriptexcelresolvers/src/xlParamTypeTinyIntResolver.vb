' Maps the script member xlParamTypeTinyInt on an ExcelXlParameterDataTypeType value to the
' integer -6. Composition finds the resolver through its IElementResolver export.
' InitializeMetadata adds one action, which accepts only zero-argument access and, on Execute,
' stores the constant on the accessor and marks it resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


''' <summary>
''' The resolver is published under the IElementResolver contract for composition to pick up.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlParamTypeTinyIntResolver
    Inherits AbstractExcelResolver

#Region "action_noparam"

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The name "noparam" and the subject and result ids here mirror the resolver's
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlParameterDataTypeType.Id,
                        IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                    ' Any parameters on the access make this return False.
                    If accessor.Has0Params Then
                        Return True
                    End If
                    Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                ' The negative constant -6 is passed directly to IntegerType.Result. The result is
                ' stored on the accessor, resolved becomes True, and the stored value is returned.
                Dim result = IntegerType.Result(-6)
                accessor.result = result
                accessor.resolved = True
                Return accessor.result
        End Function

    End Class

#End Region

    Protected Overrides Sub InitializeMetadata()
        ' Only this one StaticMember action is registered in _actions.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.StaticMember)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlParamTypeTinyInt"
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
            ' TypeId returns this same shared string for every instance.
            Return "excel.xlparameterdatatype.xlparamtypetinyint"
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


End Class
