' Exposes xlMarkerStylePicture as a MEF-exported IElementResolver whose subject is the
' XlMarkerStyle type and whose result is an integer. Its one ConstantResult action handles only a
' zero-argument access and stores IntegerType.Result(-4147) on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
public Class xlMarkerStylePictureResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' ConstantResult is used here, as in every constant resolver; the type resolvers pass
        ' None.
        Dim a1 = New action_noparam(ResolverActionAttributes.ConstantResult)
        _actions.Add(a1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids are the same pair the class reports in SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlMarkerStyleType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The action declines when parameters are given.
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value is fixed at -4147. The accessor takes it as its result and is marked
            ' resolved before the object is returned.
            Dim result = IntegerType.Result(-4147)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlMarkerStylePicture"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlMarkerStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id is built from "excel.xlmarkerstyle" and the lower-cased Name.
            Return "excel.xlmarkerstyle.xlmarkerstylepicture"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' This is the image key that every constant resolver returns.
            Return "constant"
        End Get
    End Property

End Class
