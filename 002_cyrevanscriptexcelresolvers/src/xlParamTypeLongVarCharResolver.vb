' Supplies the integer -1 for the script member xlParamTypeLongVarChar when it is read from an
' ExcelXlParameterDataTypeType value. Composition discovers the resolver through its
' IElementResolver export. InitializeMetadata registers the one nested action, whose CanHandle
' accepts only zero-argument access and whose Execute records the constant on the accessor passed
' in.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


''' <summary>
''' The export publishes the class under the IElementResolver contract for composition to find.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlParamTypeLongVarCharResolver
    Inherits AbstractExcelResolver

#Region "action_noparam"

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelXlParameterDataTypeType.Id and result IntegerType.Id must match the
            ' resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlParameterDataTypeType.Id,
                        IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                    ' True only when the access has no parameters. Otherwise False.
                    If accessor.Has0Params Then
                        Return True
                    End If
                    Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                ' Trace: IntegerType.Result(-1) goes into accessor.result, resolved becomes True,
                ' and accessor.result is returned. The negative constant is passed on unchanged.
                Dim result = IntegerType.Result(-1)
                accessor.result = result
                accessor.resolved = True
                Return accessor.result
        End Function

    End Class

#End Region

    Protected Overrides Sub InitializeMetadata()
        ' The action is created with StaticMember attributes and is the only one added to
        ' _actions.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.StaticMember)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlParamTypeLongVarChar"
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
            ' TypeId returns this same string, so the shared Id and the instance id never differ.
            Return "excel.xlparameterdatatype.xlparamtypelongvarchar"
        End Get
    End Property
   
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' All resolvers in this group use the image key "constant".
            Return "constant"
        End Get
    End Property


End Class
