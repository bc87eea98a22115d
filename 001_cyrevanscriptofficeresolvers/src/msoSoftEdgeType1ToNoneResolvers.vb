' Defines eight MEF-exported resolvers that each turn a MsoSoftEdgeType subject into one fixed
' integer. Each registers one parameterless action with attribute value 128, reports IntegerType
' as its result type and "constant" as its image key. Each id is "office.msosoftedgetype." plus
' the lowercased Name. The subject type id is the result type id of MsoSoftEdgeTypeResolver.
' Execute never reads the resolver, scope, context or subject: it wraps its literal with
' IntegerType.Result, stores it on the accessor, marks the accessor resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' For the names Type1 through Type6, the digit equals the value returned, so msoSoftEdgeType4
''' gives 4. The Mixed and None resolvers at the end break that pattern with -2 and 0.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSoftEdgeType1Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Only one action is added, so a call with any argument is not handled here. The value 128
        ' is the same attribute value every constant resolver in this file passes.
        Dim a As New action_noparam(128) : _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSoftEdgeType1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSoftEdgeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msosoftedgetype.msosoftedgetype1"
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

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, OfficeMsoSoftEdgeTypeType.Id, IntegerType.Id) : End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts exactly the zero-parameter case; with one or more parameters it returns
            ' False.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Always 1, whatever soft-edge subject it is applied to.
            Dim r As Result = IntegerType.Result(1) : accessor.result = r : accessor.resolved = True : Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))> _
Public Class msoSoftEdgeType2Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(128) : _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSoftEdgeType2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSoftEdgeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Both this id and Name are plain strings kept in step by hand. Renaming one alone
            ' leaves the id's last segment differing from the lowercased Name.
            Return "office.msosoftedgetype.msosoftedgetype2"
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

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        ' The subject and result type ids passed here repeat SubjectTypeIds and ResultTypeIds
        ' above, so they must change together.
        MyBase.New("noparam", attributes, OfficeMsoSoftEdgeTypeType.Id, IntegerType.Id) : End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Gives 2, one more than Type1; the six numbered resolvers cover 1 to 6 with no gaps.
            Dim r As Result = IntegerType.Result(2) : accessor.result = r : accessor.resolved = True : Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Follows the same pattern as its neighbours, with the value 3.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSoftEdgeType3Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(128) : _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSoftEdgeType3"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSoftEdgeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msosoftedgetype.msosoftedgetype3"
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

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, OfficeMsoSoftEdgeTypeType.Id, IntegerType.Id) : End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' For msoSoftEdgeType3 the accessor ends up holding IntegerType.Result(3) with
            ' resolved set to True, and that same object is returned.
            Dim r As Result = IntegerType.Result(3) : accessor.result = r : accessor.resolved = True : Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))> _
Public Class msoSoftEdgeType4Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(128) : _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSoftEdgeType4"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSoftEdgeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msosoftedgetype.msosoftedgetype4"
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

    ''' <summary>
    ''' Each resolver nests its own action_noparam, so the repeated class name does not collide. The
    ''' action name "noparam" is repeated in the same way.
    ''' </summary>
    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, OfficeMsoSoftEdgeTypeType.Id, IntegerType.Id) : End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 4 for every zero-parameter access.
            Dim r As Result = IntegerType.Result(4) : accessor.result = r : accessor.resolved = True : Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Same single-action shape, with the value 5.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSoftEdgeType5Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(128) : _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSoftEdgeType5"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSoftEdgeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msosoftedgetype.msosoftedgetype5"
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

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, OfficeMsoSoftEdgeTypeType.Id, IntegerType.Id) : End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 5, one below Type6 and one above Type4.
            Dim r As Result = IntegerType.Result(5) : accessor.result = r : accessor.resolved = True : Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))> _
Public Class msoSoftEdgeType6Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(128) : _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSoftEdgeType6"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSoftEdgeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msosoftedgetype.msosoftedgetype6"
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

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, OfficeMsoSoftEdgeTypeType.Id, IntegerType.Id) : End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 6, the highest value in this file.
            Dim r As Result = IntegerType.Result(6) : accessor.result = r : accessor.resolved = True : Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Gives the only negative value in this file.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSoftEdgeTypeMixedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(128) : _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSoftEdgeTypeMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSoftEdgeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msosoftedgetype.msosoftedgetypemixed"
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

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, OfficeMsoSoftEdgeTypeType.Id, IntegerType.Id) : End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The value -2 is passed to IntegerType.Result unchanged, so a script comparing
            ' against msoSoftEdgeTypeMixed sees a negative number.
            Dim r As Result = IntegerType.Result(-2) : accessor.result = r : accessor.resolved = True : Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Returns 0, a value that does not come from the digit-in-name pattern.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSoftEdgeTypeNoneResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(128) : _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSoftEdgeTypeNone"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSoftEdgeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msosoftedgetype.msosoftedgetypenone"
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

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, OfficeMsoSoftEdgeTypeType.Id, IntegerType.Id) : End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' With 0 here, -2 for Mixed and 1 through 6, all eight values in this file are
            ' distinct.
            Dim r As Result = IntegerType.Result(0) : accessor.result = r : accessor.resolved = True : Return accessor.result
        End Function
    End Class
End Class
