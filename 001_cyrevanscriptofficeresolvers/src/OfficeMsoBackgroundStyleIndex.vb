' ----------------------------------------------------------------------------------
' MsoBackgroundStyleIndex
'
' Specifies the style of the background.
' ----------------------------------------------------------------------------------

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> Public Class msoBackgroundStylePreset4Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' action_noparam is the only action this resolver adds. It accepts a reference that has no
    ''' arguments and always yields the integer 4. It ignores the resolver, scope and context it is
    ''' given.
    ''' </summary>
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        ''' <summary>
        ''' The attributes come in from InitializeMetadata, which passes ro_fn. The constructor only
        ''' hands them to the base class.
        ''' </summary>
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The base receives the action name "noparam", the attributes, the subject type and
            ' the result type. The last two must stay equal to SubjectTypeIds and ResultTypeIds on
            ' the outer class, so that the action and its resolver declare the same types.
            MyBase.New("noparam", attributes, OfficeMsoBackgroundStyleIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' The decision rests only on the accessor's parameter count. The resolver, scope and
        ''' context arguments are not read.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' For example, a bare reference gives Has0Params True and the action accepts it. A
            ' reference with one argument gives False, falls through to the final return, and is
            ' declined.
            If accessor.Has0Params Then
                Return True
            End If
            ' Every reference that carries parameters ends here, so this action never sees
            ' arguments in Execute when the caller checks CanHandle first.
            Return False
        End Function
        ''' <summary>
        ''' The constant is produced without reading any input, so repeated calls give equal values.
        ''' The outcome is written onto the accessor as well as returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value 4 is wrapped through IntegerType's Result factory rather than returned as
            ' a raw Integer. This matches the IntegerType.Id declared as this action's result
            ' type.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(4)

            ' Storing the Result on the accessor lets code that holds the accessor read the value
            ' after Execute returns, not only through the return value.
            accessor.result = result
            ' The resolved flag is set only after result has been assigned, so both fields are
            ' updated in that order.
            accessor.resolved = True

            ' The method returns by reading back the field that was just assigned, rather than the
            ' local variable.
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' This override fills the inherited action list. It registers a single no-parameter action
    ''' with ro_fn attributes, and nothing else is added here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' ro_fn is handed to the action's constructor unchanged. Every resolver in this file uses
        ' this same attribute value.
        Dim action_0param As New action_noparam(cyrevan.script.common.ResolverActionAttributes.ro_fn)
        ' _actions is inherited from AbstractOfficeResolver. This Add is the only place in the
        ' class that puts an action into it.
        _actions.Add(action_0param)
    End Sub
    ''' <summary>
    ''' Name is the mixed-case identifier. Id below holds the same text in lower case, prefixed with
    ''' the enumeration path.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBackgroundStylePreset4"
        End Get
    End Property
    ''' <summary>
    ''' This declares integer as the result type, consistent with the IntegerType.Result built in
    ''' Execute and the type passed to the action's base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' This declares the subject type shared by the six MsoBackgroundStyleIndex resolvers here. It
    ''' is the same Id that the action passes to its base.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBackgroundStyleIndexType.Id
        End Get
    End Property
    ''' <summary>
    ''' Id is shared, so it can be read without an instance. Its form is "office." plus the
    ''' lower-cased enumeration name, a dot, and the lower-cased Name, as in
    ''' "office.msobackgroundstyleindex.msobackgroundstylepreset4".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobackgroundstyleindex.msobackgroundstylepreset4"
        End Get
    End Property
    ''' <summary>
    ''' TypeId forwards to the shared Id, so the instance identifier and the type-level identifier
    ''' always match.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoBackgroundStylePreset4Resolver.Id
        End Get
    End Property
    ''' <summary>
    ''' The image key "constant" is the same string returned by every resolver in this file.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' This resolver is exported to MEF as an IElementResolver, so a composition container can discover
''' it. Its shape matches msoBackgroundStylePreset4Resolver; only the produced integer, 5, and the
''' name strings differ.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> Public Class msoBackgroundStylePreset5Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Each resolver declares its own nested action_noparam. The classes share a simple name but
    ''' are distinct types, and each is tied to its enclosing resolver's value.
    ''' </summary>
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The subject and result type Ids here must track SubjectTypeIds and ResultTypeIds on
            ' this resolver.
            MyBase.New("noparam", attributes, OfficeMsoBackgroundStyleIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only a reference with zero parameters is accepted. Any argument list makes this
            ' action decline.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value produced is 5, the same number as the suffix of Name.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(5)

            accessor.result = result
            ' resolved is set after result, matching the order used throughout this file.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        ' A single action is registered with ro_fn attributes.
        Dim action_0param As New action_noparam(cyrevan.script.common.ResolverActionAttributes.ro_fn)
        _actions.Add(action_0param)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' The Name string and the Id string must change together, because Id is the
            ' lower-cased Name under the enumeration prefix.
            Return "msoBackgroundStylePreset5"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBackgroundStyleIndexType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' This follows the pattern "office.msobackgroundstyleindex." plus the lower-cased
            ' Name.
            Return "office.msobackgroundstyleindex.msobackgroundstylepreset5"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId reads the shared Id, so the two values cannot diverge.
            Return msoBackgroundStylePreset5Resolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' This resolver is exported under IElementResolver and always yields 6 for a parameterless
''' reference. It has the same structure as the other preset resolvers.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> Public Class msoBackgroundStylePreset6Resolver
    Inherits AbstractOfficeResolver
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The base call is identical to the sibling preset actions. The value in Execute is
            ' the only part that varies.
            MyBase.New("noparam", attributes, OfficeMsoBackgroundStyleIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' With no parameters the action accepts. Otherwise CanHandle returns False and Execute
            ' is not expected to run for that reference.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value produced is 6, wrapped as an integer Result.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(6)

            ' The Result is stored on the accessor before the resolved flag is raised.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        ' The only action this resolver adds is the no-parameter one.
        Dim action_0param As New action_noparam(cyrevan.script.common.ResolverActionAttributes.ro_fn)
        _actions.Add(action_0param)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' Name ends in 6, which matches the integer produced in Execute.
            Return "msoBackgroundStylePreset6"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBackgroundStyleIndexType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The lower-cased Name appears here after the enumeration prefix.
            Return "office.msobackgroundstyleindex.msobackgroundstylepreset6"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoBackgroundStylePreset6Resolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' "constant" is the image key shared with every other resolver here.
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' This resolver is exported for MEF discovery and yields the integer 7 for a reference with no
''' arguments. It follows the same layout as the other preset resolvers.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> Public Class msoBackgroundStylePreset7Resolver
    Inherits AbstractOfficeResolver
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The same subject type and result type Ids are passed here as in the sibling preset
            ' actions.
            MyBase.New("noparam", attributes, OfficeMsoBackgroundStyleIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' A bare reference is accepted. A reference with arguments is refused.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value produced is 7, wrapped through IntegerType.Result.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(7)

            accessor.result = result
            ' resolved is set to True only after result holds the value 7.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        ' ro_fn is the only attribute value this file ever passes to an action.
        Dim action_0param As New action_noparam(cyrevan.script.common.ResolverActionAttributes.ro_fn)
        _actions.Add(action_0param)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' Name and Id must agree apart from case and the prefix.
            Return "msoBackgroundStylePreset7"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This matches the result type passed in the action's base call.
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBackgroundStyleIndexType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobackgroundstyleindex.msobackgroundstylepreset7"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoBackgroundStylePreset7Resolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' This resolver is exported as an IElementResolver and yields the integer 8 for a parameterless
''' reference. Its structure is the same as the other preset resolvers.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> Public Class msoBackgroundStylePreset8Resolver
    Inherits AbstractOfficeResolver
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The subject is still OfficeMsoBackgroundStyleIndexType, like every preset resolver
            ' in this file.
            MyBase.New("noparam", attributes, OfficeMsoBackgroundStyleIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Has0Params alone decides the outcome. Scope and context do not influence it.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value produced is 8.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(8)

            accessor.result = result
            ' The flag records that the accessor now carries a final Result.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        ' The single registered action uses ro_fn.
        Dim action_0param As New action_noparam(cyrevan.script.common.ResolverActionAttributes.ro_fn)
        _actions.Add(action_0param)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' The digit in Name matches the value 8 produced in Execute.
            Return "msoBackgroundStylePreset8"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBackgroundStyleIndexType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' Id is the lower-cased form of Name, prefixed with the enumeration path.
            Return "office.msobackgroundstyleindex.msobackgroundstylepreset8"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoBackgroundStylePreset8Resolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' This is the last of the six MsoBackgroundStyleIndex resolvers here, covering values 4 through 9.
''' It is exported to MEF and yields 9 for a reference with no arguments.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> Public Class msoBackgroundStylePreset9Resolver
    Inherits AbstractOfficeResolver
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' This shares its subject type Id with the preset resolvers for 4 through 8.
            MyBase.New("noparam", attributes, OfficeMsoBackgroundStyleIndexType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The action accepts only a reference that has no parameters.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value produced is 9, the highest preset value in this file.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(9)

            accessor.result = result
            ' resolved is raised after the result is assigned.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        ' One action is registered, with ro_fn attributes.
        Dim action_0param As New action_noparam(cyrevan.script.common.ResolverActionAttributes.ro_fn)
        _actions.Add(action_0param)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' Name ends in 9, matching the produced value.
            Return "msoBackgroundStylePreset9"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBackgroundStyleIndexType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The shared Id is the lower-cased Name under the msobackgroundstyleindex prefix.
            Return "office.msobackgroundstyleindex.msobackgroundstylepreset9"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoBackgroundStylePreset9Resolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
' ----------------------------------------------------------------------------------
' MsoBalloonButton
'
' Specifies which button is selected.
' ----------------------------------------------------------------------------------

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> Public Class msoBalloonButtonAbortResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' This action belongs to the first MsoBalloonButton resolver. Its subject type is
    ''' OfficeMsoBalloonButtonTypeType, while its result type is still integer.
    ''' </summary>
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' From here on the subject type Id is OfficeMsoBalloonButtonTypeType.Id, whereas the
            ' Id strings below use the prefix "office.msoballoonbuttontype.".
            MyBase.New("noparam", attributes, OfficeMsoBalloonButtonTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only a parameterless reference is accepted, as with the background style resolvers.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value produced is -8. Unlike the preset values, the balloon button values do not
            ' follow the order of the names, so each must be read from its own resolver.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(-8)

            accessor.result = result
            ' resolved is set to True only after result holds -8.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        ' This registers the single no-parameter action with ro_fn.
        Dim action_0param As New action_noparam(cyrevan.script.common.ResolverActionAttributes.ro_fn)
        _actions.Add(action_0param)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' Name and the lower-cased Id must stay in step.
            Return "msoBalloonButtonAbort"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This is the subject type shared by every MsoBalloonButton resolver in this file.
            Return OfficeMsoBalloonButtonTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The Id prefix "office.msoballoonbuttontype." is followed by the lower-cased Name.
            Return "office.msoballoonbuttontype.msoballoonbuttonabort"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoBalloonButtonAbortResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' This resolver is exported to MEF and yields -5 for a reference with no arguments. It uses the
''' same layout as the other balloon button resolvers.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> Public Class msoBalloonButtonBackResolver
    Inherits AbstractOfficeResolver
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' It passes the balloon button subject type and the integer result type to the base.
            MyBase.New("noparam", attributes, OfficeMsoBalloonButtonTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The action declines any reference that has arguments.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value produced is -5.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(-5)

            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim action_0param As New action_noparam(cyrevan.script.common.ResolverActionAttributes.ro_fn)
        ' The single action uses ro_fn attributes.
        _actions.Add(action_0param)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonButtonBack"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBalloonButtonTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' This is the lower-cased Name under the balloon button prefix.
            Return "office.msoballoonbuttontype.msoballoonbuttonback"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoBalloonButtonBackResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' This resolver is exported as an IElementResolver and yields -2 for a bare reference.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> Public Class msoBalloonButtonCancelResolver
    Inherits AbstractOfficeResolver
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' This base call is identical across all the balloon button actions.
            MyBase.New("noparam", attributes, OfficeMsoBalloonButtonTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value produced is -2.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(-2)

            accessor.result = result
            ' The result is stored first and the flag is set second.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim action_0param As New action_noparam(cyrevan.script.common.ResolverActionAttributes.ro_fn)
        _actions.Add(action_0param)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' Renaming this string requires the matching change in Id.
            Return "msoBalloonButtonCancel"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBalloonButtonTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' Id is "office.msoballoonbuttontype." followed by the lower-cased Name.
            Return "office.msoballoonbuttontype.msoballoonbuttoncancel"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoBalloonButtonCancelResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' This resolver is exported for MEF discovery and yields -12 for a reference with no arguments.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> Public Class msoBalloonButtonCloseResolver
    Inherits AbstractOfficeResolver
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBalloonButtonTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Has0Params is True only for a bare reference, and only then does the action accept.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value produced is -12.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(-12)

            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim action_0param As New action_noparam(cyrevan.script.common.ResolverActionAttributes.ro_fn)
        ' One action is registered, with ro_fn.
        _actions.Add(action_0param)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonButtonClose"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBalloonButtonTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' This follows the same prefix-plus-lower-cased-Name pattern as its siblings.
            Return "office.msoballoonbuttontype.msoballoonbuttonclose"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoBalloonButtonCloseResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' This resolver is exported as an IElementResolver and yields -9 for a parameterless reference.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> Public Class msoBalloonButtonIgnoreResolver
    Inherits AbstractOfficeResolver
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBalloonButtonTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' A reference with arguments gets False from this action.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value produced is -9.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(-9)

            accessor.result = result
            ' The accessor is marked as resolved after it receives -9.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim action_0param As New action_noparam(cyrevan.script.common.ResolverActionAttributes.ro_fn)
        _actions.Add(action_0param)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonButtonIgnore"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBalloonButtonTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The lower-cased Name follows the balloon button prefix.
            Return "office.msoballoonbuttontype.msoballoonbuttonignore"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoBalloonButtonIgnoreResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' This resolver is exported to MEF and yields -6 for a reference with no arguments.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> Public Class msoBalloonButtonNextResolver
    Inherits AbstractOfficeResolver
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBalloonButtonTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The action accepts only when the accessor reports zero parameters.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value produced is -6.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(-6)

            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim action_0param As New action_noparam(cyrevan.script.common.ResolverActionAttributes.ro_fn)
        ' The single no-parameter action is added to the inherited list.
        _actions.Add(action_0param)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonButtonNext"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBalloonButtonTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' Id is the lower-cased form of Name, prefixed with the enumeration path.
            Return "office.msoballoonbuttontype.msoballoonbuttonnext"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoBalloonButtonNextResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' This resolver is exported as an IElementResolver and yields -4 for a bare reference.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> Public Class msoBalloonButtonNoResolver
    Inherits AbstractOfficeResolver
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBalloonButtonTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Any argument on the reference makes this action decline it.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value produced is -4.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(-4)

            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim action_0param As New action_noparam(cyrevan.script.common.ResolverActionAttributes.ro_fn)
        _actions.Add(action_0param)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonButtonNo"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBalloonButtonTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' Id is "office.msoballoonbuttontype." plus "msoballoonbuttonno".
            Return "office.msoballoonbuttontype.msoballoonbuttonno"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoBalloonButtonNoResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' This resolver is exported for MEF discovery and yields 0. It is the only balloon button resolver
''' in this file whose value is not negative.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> Public Class msoBalloonButtonNullResolver
    Inherits AbstractOfficeResolver
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBalloonButtonTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only a parameterless reference is accepted.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value produced is 0. This is a real integer Result that is stored and flagged as
            ' resolved, not an absent result.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(0)

            accessor.result = result
            ' resolved is True even though the value is zero, so callers should test the flag
            ' rather than the value.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim action_0param As New action_noparam(cyrevan.script.common.ResolverActionAttributes.ro_fn)
        _actions.Add(action_0param)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonButtonNull"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBalloonButtonTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The lower-cased Name follows the balloon button prefix.
            Return "office.msoballoonbuttontype.msoballoonbuttonnull"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoBalloonButtonNullResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' This resolver is exported as an IElementResolver and yields -1 for a reference with no
''' arguments.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> Public Class msoBalloonButtonOKResolver
    Inherits AbstractOfficeResolver
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBalloonButtonTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' A reference with parameters is refused.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value produced is -1.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(-1)

            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim action_0param As New action_noparam(cyrevan.script.common.ResolverActionAttributes.ro_fn)
        _actions.Add(action_0param)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' The Name keeps "OK" in upper case, while Id lowers it to "ok".
            Return "msoBalloonButtonOK"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBalloonButtonTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' Because Id is lower-cased, a lookup by Id uses "msoballoonbuttonok".
            Return "office.msoballoonbuttontype.msoballoonbuttonok"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoBalloonButtonOKResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' This resolver is exported to MEF and yields -14, the most negative value among the resolvers in
''' this file.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> Public Class msoBalloonButtonOptionsResolver
    Inherits AbstractOfficeResolver
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBalloonButtonTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The action accepts only a bare reference.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value produced is -14.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(-14)

            accessor.result = result
            ' The flag is set after the result, as in every Execute in this file.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim action_0param As New action_noparam(cyrevan.script.common.ResolverActionAttributes.ro_fn)
        ' This registers the one no-parameter action with ro_fn.
        _actions.Add(action_0param)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonButtonOptions"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBalloonButtonTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The Id follows the same prefix-plus-lower-cased-Name pattern as the other balloon
            ' button resolvers.
            Return "office.msoballoonbuttontype.msoballoonbuttonoptions"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoBalloonButtonOptionsResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The image key "constant" is shared by all sixteen resolvers in this file.
            Return "constant"
        End Get
    End Property
End Class
