' Exposes Office segment-type names to the script engine as MEF-exported element resolvers.
' MsoSegmentType turns an Office subject into a Result typed as the segment type. msoSegmentLine
' and msoSegmentCurve each take that segment-type subject and return a fixed integer. The
' resolvers follow the same pattern as the screen-size resolvers: each registers one parameterless
' action, and the actions chain through matching subject and result type ids.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported under IElementResolver; answers msoSegmentCurve on a segment-type subject with the
''' integer 1.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSegmentCurveResolver : Inherits AbstractOfficeResolver

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoSegmentTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a bare access is handled; any parameters make CanHandle return False.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 1, a fixed value, so the call's scope and context are never read.
            Dim res = IntegerType.Result(1)
            ' The result is placed on the accessor and marked resolved before the same object is
            ' returned.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(128)
        ' Attribute value 128, the same as every constant resolver in both files.
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSegmentCurve"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSegmentTypeType.Id
        End Get
    End Property


    Public Overloads Shared ReadOnly Property Id() As String
        Get
            ' Nested under the parent id "office.msosegmenttype" with the lower-cased name.
            Return "office.msosegmenttype.msosegmentcurve"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' Same shape as the curve resolver; only Name, Id and the returned number differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSegmentLineResolver : Inherits AbstractOfficeResolver

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoSegmentTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 0, so line and curve are told apart by 0 and 1.
            Dim res = IntegerType.Result(0)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(128)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSegmentLine"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSegmentTypeType.Id
        End Get
    End Property


    Public Overloads Shared ReadOnly Property Id() As String
        Get
            ' Must differ from the curve resolver's Id; both share the "office.msosegmenttype."
            ' prefix.
            Return "office.msosegmenttype.msosegmentline"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' The segment type resolver: gives an Office subject a segment-type result that the two constants
''' above accept as their subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoSegmentTypeResolver : Inherits AbstractOfficeResolver

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' One level up from the constants: an Office subject in, a segment-type value out.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoSegmentTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A new Result holding only TypeId; no value is set, since the number comes from the
            ' constant resolved on it next.
            Dim res = New Result()
            res.TypeId = OfficeMsoSegmentTypeType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Attribute value 0 here, as with the screen-size type resolver, where the constants use
        ' 128.
        Dim action_noparam As New action_noparam(0)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoSegmentType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoSegmentTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property


    Public Overloads Shared ReadOnly Property Id() As String
        Get
            ' The root id that both constant Ids in this file extend.
            Return "office.msosegmenttype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The type's own image key, where its constants use "constant".
            Return "msosegmenttype"
        End Get
    End Property
End Class
