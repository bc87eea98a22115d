' Exposes the OffsetX property of a shadow format to scripts as a double that can be read or
' assigned. The one nested action accepts only accessors that follow a shadow-format result. On a
' read, it wraps the current OffsetX as a double. On a write, it assigns the accessor's double
' value and passes the shadow format through as the result. InitializeMetadata registers that
' action with no parameters.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class OffsetXResolver
    Inherits AbstractExcelResolver

#Region "Resolver Actions"

    Public Class action_shadowformat_offsetx
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shadowformat", attributes, ExcelShadowFormatType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The match depends only on the type of the preceding result, so any value of that
            ' type is accepted.
            If (accessor.prev.result.TypeId = ExcelShadowFormatType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' isSettingValue alone decides between assignment and read. No parameter count is
            ' consulted in either direction.
            If accessor.isSettingValue Then
                ' setting the value for this property
                Dim valueStr = accessor.value.DoubleVal
                Dim dataLabelObj = accessor.prev.result.Obj
                dataLabelObj.OffsetX = valueStr
                ' Returning the previous result rather than the assigned value keeps any following
                ' accessor working on the same shadow format.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' getting the value for this property
                Dim shadowformatObj = accessor.prev.result.Obj
                Dim retVal = shadowformatObj.OffsetX

                ' return result
                accessor.result = DoubleType.Result(retVal)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

#End Region

#Region "Metadata"

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OffsetX"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelShadowFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "offsetx"
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.offsetx"
        End Get
    End Property

#End Region

#Region "Initialize Metadata"

    Protected Overrides Sub InitializeMetadata()
        Dim pt3dOffsetx = New action_shadowformat_offsetx(0)
        ' No parameters are added, because the property is accessed directly rather than called.
        _actions.Add(pt3dOffsetx)
    End Sub

#End Region

End Class
