' Exposes Office screen-size names to the script engine as element resolvers. One resolver,
' MsoScreenSize, turns an Office subject into a value typed as the screen-size type. Seven others
' each turn a screen-size subject into a fixed integer. Each resolver registers one parameterless
' action in InitializeMetadata, and that action's CanHandle and Execute do the work. The type ids
' chain: MsoScreenSize yields a Result whose TypeId is OfficeMsoScreenSizeType.Id, which is the
' subject type every constant resolver here declares, and each constant then yields an IntegerType
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract rather than its
''' own type, so imports of IElementResolver receive it; this class answers msoScreenSize1600x1200
''' with the integer 8.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoScreenSize1600x1200Resolver : Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The single action this resolver registers; it handles only a bare use of the name, with no
    ''' arguments.
    ''' </summary>
    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The arguments are the action name, the attribute value from InitializeMetadata, the
            ' subject type id and the result type id, the same pair returned by SubjectTypeIds and
            ' ResultTypeIds below.
            MyBase.New("noparam", attributes, OfficeMsoScreenSizeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Any parameter list, even an empty call with arguments, makes this return False, so the
        ''' action claims only a bare access.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The value is a fixed 8, so scope, context and resolver are never read and every call
            ' gives the same number.
            Dim res = IntegerType.Result(8)
            ' The result is stored on the accessor and the accessor is marked resolved before the
            ' same object is returned, so a caller holding the accessor sees what the return value
            ' holds.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Creates the one action with attribute value 128 and adds it to the inherited _actions
        ' list; the MsoScreenSize type resolver at the end of this file passes 0 instead.
        Dim action_noparam As New action_noparam(128)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Name keeps its mixed case, while Id below is the lower-cased dotted form.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoScreenSize1600x1200"
        End Get
    End Property

    ''' <summary>
    ''' The integer result and the screen-size subject here must stay in step with the ids given to
    ''' the action constructor, or the resolver would advertise types its action does not use.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoScreenSizeType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared, so the id can be read without an instance; it extends the parent type's
    ''' "office.msoscreensize" with the lower-cased name.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "office.msoscreensize.msoscreensize1600x1200"
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns the shared Id, so reads through an instance and through the type give the
    ''' same string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every constant resolver in this file uses "constant", while the type resolver uses its own
    ''' key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' Same shape as the 1600x1200 resolver; only Name, Id and the returned number differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoScreenSize1800x1440Resolver : Inherits AbstractOfficeResolver

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoScreenSizeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 9, one above the 1600x1200 constant.
            Dim res = IntegerType.Result(9)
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
            Return "msoScreenSize1800x1440"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoScreenSizeType.Id
        End Get
    End Property


    Public Overloads Shared ReadOnly Property Id() As String
        Get
            ' Follows the same "office.msoscreensize." prefix; the Id must stay distinct from its
            ' siblings' Ids.
            Return "office.msoscreensize.msoscreensize1800x1440"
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
''' Same shape again; this class answers msoScreenSize1920x1200.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoScreenSize1920x1200Resolver : Inherits AbstractOfficeResolver

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoScreenSizeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 10, the largest value in this file.
            Dim res = IntegerType.Result(10)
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
            Return "msoScreenSize1920x1200"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoScreenSizeType.Id
        End Get
    End Property


    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "office.msoscreensize.msoscreensize1920x1200"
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
''' Same shape; this class answers msoScreenSize544x376.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoScreenSize544x376Resolver : Inherits AbstractOfficeResolver

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoScreenSizeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 0. The values do not follow the order of the classes in the file: this class
            ' comes after three classes returning 8, 9 and 10.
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
            Return "msoScreenSize544x376"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoScreenSizeType.Id
        End Get
    End Property


    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "office.msoscreensize.msoscreensize544x376"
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
''' Same shape; this class answers msoScreenSize640x480.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoScreenSize640x480Resolver : Inherits AbstractOfficeResolver

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoScreenSizeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 1.
            Dim res = IntegerType.Result(1)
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
            Return "msoScreenSize640x480"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoScreenSizeType.Id
        End Get
    End Property


    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "office.msoscreensize.msoscreensize640x480"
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
''' Same shape; this class answers msoScreenSize720x512.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoScreenSize720x512Resolver : Inherits AbstractOfficeResolver

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoScreenSizeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 2.
            Dim res = IntegerType.Result(2)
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
            Return "msoScreenSize720x512"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoScreenSizeType.Id
        End Get
    End Property


    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "office.msoscreensize.msoscreensize720x512"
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
''' Same shape; this class answers msoScreenSize800x600.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoScreenSize800x600Resolver : Inherits AbstractOfficeResolver

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoScreenSizeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 3; with the classes above, the values in use here are 0 to 3 and 8 to 10.
            Dim res = IntegerType.Result(3)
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
            Return "msoScreenSize800x600"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoScreenSizeType.Id
        End Get
    End Property


    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "office.msoscreensize.msoscreensize800x600"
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
''' The type resolver: applied to an Office subject, it gives a typed value that the constant
''' resolvers above accept as their subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoScreenSizeResolver : Inherits AbstractOfficeResolver

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The type pair sits one level up from the constants: an Office subject in, a
            ' screen-size value out.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoScreenSizeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Like the constants, it only claims a bare access; an argument list makes it decline.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' No number is produced. A new Result carries only TypeId, which equals the
            ' SubjectTypeIds of every constant resolver in this file.
            Dim res = New Result()
            res.TypeId = OfficeMsoScreenSizeType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Uses attribute value 0, where every constant resolver uses 128.
        Dim action_noparam As New action_noparam(0)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoScreenSize"
        End Get
    End Property

    ''' <summary>
    ''' Must match the result type id given to the action constructor above.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoScreenSizeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the general Office type, not a screen-size value.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property


    ''' <summary>
    ''' The root of the dotted ids; each constant's Id in this file starts with this string plus a
    ''' dot.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "office.msoscreensize"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Unlike the constants' shared "constant" key, the type resolver has its own image key,
    ''' matching its Id.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msoscreensize"
        End Get
    End Property
End Class
