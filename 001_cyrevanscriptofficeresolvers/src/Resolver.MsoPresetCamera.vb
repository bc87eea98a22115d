Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Each preset camera constant is a separate exported part. Its subject is
''' OfficeMsoPresetCameraType.Id rather than OfficeType.Id, which sets the step after which the
''' name can be used.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCameraIsometricBottomDownResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Builds the one action this resolver exposes and adds it to _actions, a collection this class
    ''' does not declare itself. Each class in this file repeats these two steps with its own nested
    ''' action_noparam.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' GeneralPurpose, as for the picture color constants.
        Dim action As New action_noparam(ResolverActionAttributes.GeneralPurpose)
        ' Without this Add the resolver still reports its Name and ids, but _actions holds no
        ' action whose CanHandle or Execute could produce 23.
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Execute never reads Name, so a rename changes which script text matches but not the value
    ''' returned.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoCameraIsometricBottomDown"
        End Get
    End Property

    ''' <summary>
    ''' The integer type id here agrees with Execute, which builds its value through the same
    ''' IntegerType. Declaring a different type would disagree with the object actually returned.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return Global.cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Reads the shared Id of OfficeMsoPresetCameraType instead of a literal, so a change to that
    ''' id moves all twelve constants in this file together.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can read this constant's id without creating a resolver instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            ' Parent id "office.msopresetcamera", a dot, then the lowercased Name. TypeId
            ' returns this same string, so the shared and instance ids always agree.
            Return "office.msopresetcamera.msocameraisometricbottomdown"
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base member by delegating to the shared property rather than repeating the
    ''' literal string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every class in this file returns the same "constant" key, and it has no link to the integer
    ''' value.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Nested inside the resolver, so its full type name includes the outer class and the eleven
    ''' other action_noparam classes here do not clash.
    ''' </summary>
    Public Class action_noparam

        Inherits ElementResolverAction

        ''' <summary>
        ''' The attributes value is whatever InitializeMetadata passes, which is GeneralPurpose in
        ''' each class here; "noparam" is the action's own name string.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These two ids repeat SubjectTypeIds and ResultTypeIds above; change both places
            ' together.
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, Global.cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns the accessor's Has0Params answer unchanged, so this action accepts exactly the
        ''' references that property reports as argument-free.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a bare reference matches; any argument makes CanHandle return False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Worked case: a script writing msoCameraIsometricBottomDown with no arguments passes
        ''' CanHandle, and this call yields the integer result 23.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' BottomDown is 23 and BottomUp is 22. Within each isometric pair the Up value is
            ' one below the Down value, which is the reverse of file order.
            Dim res As Result = Global.cyrevan.script.common.IntegerType.Result(23)
            ' Stored on the accessor and flagged resolved before the return, and the caller
            ' gets that same object back.
            accessor.result = res
            ' From here on the accessor reports the element as resolved, with the value 23 held in
            ' result.
            accessor.resolved = True
            ' Returns through the accessor property rather than the local res.
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Like the other camera constants, this one is found only through the Export attribute.
''' Removing it makes "msoCameraIsometricBottomUp" unknown to scripts without any build error.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCameraIsometricBottomUpResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Same two-step registration as BottomDown: one action built with GeneralPurpose attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GeneralPurpose)
        ' This is the only action added in this class, so it is the only path by which this
        ' resolver yields 22.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Matched against what a script writes; its lowercased form must stay the tail of
            ' Id below.
            Return "msoCameraIsometricBottomUp"
        End Get
    End Property

    ''' <summary>
    ''' Integer result, as for every constant in this file.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return Global.cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Same subject id as BottomDown, so the two are told apart only by Name, Id and the value
    ''' Execute returns.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared counterpart of TypeId; BottomDown's Id differs only in its final word.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            ' "office.msopresetcamera" + "." + "msocameraisometricbottomup".
            Return "office.msopresetcamera.msocameraisometricbottomup"
        End Get
    End Property

    ''' <summary>
    ''' Delegates to Id, so editing that literal updates both members at once.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Returns the same image key as BottomDown; nothing here varies it per constant.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' A separate type from BottomDown's action_noparam despite the identical name, so each can
    ''' return its own value.
    ''' </summary>
    Public Class action_noparam

        Inherits ElementResolverAction

        ''' <summary>
        ''' The third argument matches SubjectTypeIds and the fourth matches ResultTypeIds. Swapping
        ''' them would declare the action with subject and result reversed.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, Global.cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Same zero-argument rule; a call with arguments is not resolved by this action.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Worked case: a bare msoCameraIsometricBottomUp reaches here after CanHandle and comes
        ''' back as the integer 22.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 22 is the lowest value in this file.
            Dim res As Result = Global.cyrevan.script.common.IntegerType.Result(22)
            ' The accessor keeps both the result and the resolved flag, and both are set
            ' before returning.
            accessor.result = res
            ' Marks the accessor done once the value is in place.
            accessor.resolved = True
            ' The caller receives the same Result object now stored on the accessor.
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' One of four plain isometric views. Its value sits at the top of the range 22 to 25.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCameraIsometricLeftDownResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One action with GeneralPurpose attributes, as in the bottom pair.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GeneralPurpose)
        ' No other action is added in this class, so this entry alone carries the value 25.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Name and Id differ only in case and the parent prefix; keep them in step when
            ' renaming.
            Return "msoCameraIsometricLeftDown"
        End Get
    End Property

    ''' <summary>
    ''' Integer result id, matching what Execute builds.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return Global.cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is the preset camera type, the same as for every constant in this
            ' file.
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    ''' <summary>
    ''' The parent prefix followed by the lowercased Name, "msocameraisometricleftdown".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresetcamera.msocameraisometricleftdown"
        End Get
    End Property

    ''' <summary>
    ''' Instance id, read through the shared Id.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The "constant" image key, shared with the other eleven classes.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Holds this constant's own CanHandle and Execute.
    ''' </summary>
    Public Class action_noparam

        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject and result ids are duplicated from the outer properties, so an edit on one side
        ''' alone leaves them disagreeing.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, Global.cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' A bare reference gives True, and one written with arguments gives False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The answer depends on the accessor alone.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Largest of the plain isometric values. In order they are 22, 23, 24 and 25 for BottomUp,
        ''' BottomDown, LeftUp and LeftDown.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 25 pairs with LeftUp's 24, so again Down is one above Up.
            Dim res As Result = Global.cyrevan.script.common.IntegerType.Result(25)
            ' The value is stored before the flag is set, in the same order as the other Execute
            ' methods.
            accessor.result = res
            accessor.resolved = True
            ' The returned value is the Result object just stored.
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' The class name, Name and Id all carry "LeftUp". Lookup goes by Name, so a typo there breaks
''' scripts while the class still loads.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCameraIsometricLeftUpResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Same registration pattern, with GeneralPurpose like every action in this file.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GeneralPurpose)
        ' A single Add, so _actions gets one entry from this class.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Its lowercased form, "msocameraisometricleftup", is the last segment of Id.
            Return "msoCameraIsometricLeftUp"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Integer result id.
            Return Global.cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Preset camera subject, shared with the bottom pair and LeftDown.
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' A literal that is not built from Name at run time, so a rename must edit both
            ' strings by hand.
            Return "office.msopresetcamera.msocameraisometricleftup"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Same string as the shared Id.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Image key only; it does not affect the value.
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Nested action that carries the value 24.
    ''' </summary>
    Public Class action_noparam

        Inherits ElementResolverAction

        ''' <summary>
        ''' Forwards the given attributes to the base together with the fixed "noparam" name and
        ''' ids.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, Global.cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Has0Params is the only condition tested.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The bottom pair is 22 and 23 and LeftDown is 25, so the four isometric values
            ' cover 22 to 25 with no gap.
            Dim res As Result = Global.cyrevan.script.common.IntegerType.Result(24)
            ' Stores 24 on the accessor.
            accessor.result = res
            accessor.resolved = True
            ' Gives back what was just stored.
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' First off-axis constant. The groups are numbered 1 to 3 in the names, and that digit is not
''' the value.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCameraIsometricOffAxis1LeftResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the single noparam action for the first off-axis constant.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GeneralPurpose)
        ' Without this Add the name would carry no action that yields 28.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The digit belongs to the name and is kept in the Id as "offaxis1left".
            Return "msoCameraIsometricOffAxis1Left"
        End Get
    End Property

    ''' <summary>
    ''' Off-axis constants return integers too, through the same type id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return Global.cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Off-axis constants keep the preset camera subject, so they sit under one subject with the
    ''' plain isometric ones.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    ''' <summary>
    ''' The group digit stays in the Id as "offaxis1left".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresetcamera.msocameraisometricoffaxis1left"
        End Get
    End Property

    ''' <summary>
    ''' Instance id taken from the shared Id.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Off-axis constants use the same image key as the plain ones.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Own nested action type, distinct from group 2's and group 3's Left actions.
    ''' </summary>
    Public Class action_noparam

        Inherits ElementResolverAction

        ''' <summary>
        ''' Same ids as every other action here: preset camera subject and integer result.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, Global.cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only the argument-free form.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The off-axis values jump from 25 to 28. No constant here returns 26 or 27, so
            ' the values are not one contiguous range.
            Dim res As Result = Global.cyrevan.script.common.IntegerType.Result(28)
            ' Stores 28 on the accessor before flagging it.
            accessor.result = res
            accessor.resolved = True
            ' The caller gets the stored result.
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' OffAxis1Right is exported in the same way as the others. The attribute on the class is the only
''' registration this file gives it, and there is no doc comment above it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCameraIsometricOffAxis1RightResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Builds and registers the one GeneralPurpose action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GeneralPurpose)
        ' Adds the one entry; without it this class has no action that yields 29.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Shares its group digit with OffAxis1Left and OffAxis1Top.
            Return "msoCameraIsometricOffAxis1Right"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Integer result id.
            Return Global.cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Preset camera subject.
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "office.msopresetcamera" + "." + "msocameraisometricoffaxis1right".
            Return "office.msopresetcamera.msocameraisometricoffaxis1right"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Image key.
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Nested action for the value 29.
    ''' </summary>
    Public Class action_noparam

        Inherits ElementResolverAction

        ''' <summary>
        ''' Fixed name and ids with the forwarded attributes.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, Global.cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' True only when Has0Params is True.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Worked numbers: group 1 starts at 28, so Right is 28 + 1.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 29, one above OffAxis1Left's 28.
            Dim res As Result = Global.cyrevan.script.common.IntegerType.Result(29)
            ' The result goes on the accessor, then the resolved flag is set.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' OffAxis1Top is the last of group 1 and is exported like the rest, with no doc comment of its
''' own.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCameraIsometricOffAxis1TopResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One GeneralPurpose action, as elsewhere.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GeneralPurpose)
        ' This single entry is what makes the name usable.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Top completes the Left, Right, Top order of group 1.
            Return "msoCameraIsometricOffAxis1Top"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Integer result id.
            Return Global.cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Preset camera subject.
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercased Name after the parent prefix and a dot.
            Return "office.msopresetcamera.msocameraisometricoffaxis1top"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Same string as Id.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Image key.
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Nested action for the value 30.
    ''' </summary>
    Public Class action_noparam

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the subject and result ids in the same order as every other action here.
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, Global.cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The zero-argument check, as in the other actions.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 30 closes the first off-axis group: Left 28, Right 29, Top 30.
            Dim res As Result = Global.cyrevan.script.common.IntegerType.Result(30)
            ' Stores 30 on the accessor.
            accessor.result = res
            accessor.resolved = True
            ' Returns the stored result.
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Group 2 constants mirror group 1 except for the name digit and a value 3 higher.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCameraIsometricOffAxis2LeftResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the one action, exactly as group 1 does.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GeneralPurpose)
        ' The only entry added for this name.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Group 2 uses the same Left, Right, Top order as group 1.
            Return "msoCameraIsometricOffAxis2Left"
        End Get
    End Property

    ''' <summary>
    ''' Integer result id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return Global.cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Preset camera subject, unchanged across groups.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    ''' <summary>
    ''' Differs from OffAxis1Left's Id only in the digit.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresetcamera.msocameraisometricoffaxis2left"
        End Get
    End Property

    ''' <summary>
    ''' Delegates to Id.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Image key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Nested action for the value 31.
    ''' </summary>
    Public Class action_noparam

        Inherits ElementResolverAction

        ''' <summary>
        ''' The same base call as in group 1.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, Global.cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only the argument-free form is accepted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The second group follows on directly: 31, 32 and 33 for Left, Right and Top,
            ' each 3 above its group 1 counterpart.
            Dim res As Result = Global.cyrevan.script.common.IntegerType.Result(31)
            ' Stores 31, then the flag is set on the accessor.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' OffAxis2Right is exported as a separate part with no doc comment. Its value follows the group
''' rule of start plus 1, which is 31 + 1 = 32.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCameraIsometricOffAxis2RightResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One GeneralPurpose action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GeneralPurpose)
        ' Adds its only entry.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The middle name of group 2.
            Return "msoCameraIsometricOffAxis2Right"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Integer result id.
            Return Global.cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Preset camera subject.
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Keeps the digit 2 from Name.
            Return "office.msopresetcamera.msocameraisometricoffaxis2right"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Same as Id.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Image key.
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Nested action for the value 32.
    ''' </summary>
    Public Class action_noparam

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Fixed name and ids with the forwarded attributes.
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, Global.cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Has0Params decides the outcome.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 32 is OffAxis1Right's 29 plus 3.
            Dim res As Result = Global.cyrevan.script.common.IntegerType.Result(32)
            ' Stores 32 before the flag is set.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' OffAxis2Top is exported as its own part. By the group rule its value is 31 + 2 = 33.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCameraIsometricOffAxis2TopResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the one action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GeneralPurpose)
        ' Its only entry.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Ends group 2's naming order.
            Return "msoCameraIsometricOffAxis2Top"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Integer result id.
            Return Global.cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Preset camera subject.
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Keeps "offaxis2top" as the final segment.
            Return "office.msopresetcamera.msocameraisometricoffaxis2top"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Delegates to the shared Id.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Image key.
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Nested action for the value 33.
    ''' </summary>
    Public Class action_noparam

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The same base call as in the other actions.
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, Global.cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a bare reference.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 33 ends the second group, with Top the highest of the three.
            Dim res As Result = Global.cyrevan.script.common.IntegerType.Result(33)
            ' Stores 33 on the accessor.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' First constant of the third group. The third group here holds only Bottom and Left.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCameraIsometricOffAxis3BottomResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers this constant's one action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GeneralPurpose)
        ' Adds its only entry.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Names in the third group use Bottom and Left, so this name has no group 1 or 2
            ' counterpart to check its value against.
            Return "msoCameraIsometricOffAxis3Bottom"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Integer result id.
            Return Global.cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Preset camera subject, so group 3 sits with the other groups.
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercased Name after the parent prefix.
            Return "office.msopresetcamera.msocameraisometricoffaxis3bottom"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Same string as Id.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Image key.
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Nested action for the value 36.
    ''' </summary>
    Public Class action_noparam

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same fixed ids and name as every other action.
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, Global.cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Zero arguments only, as for every constant in this file.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 36 comes before 34 in file order, and no constant here returns 35. Look
            ' constants up by name, never by position.
            Dim res As Result = Global.cyrevan.script.common.IntegerType.Result(36)
            ' resolved is set only after result, so the flag never stands without a result.
            accessor.result = res
            ' The accessor now counts as resolved with the value 36.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' This is the last class in the file but not the highest value; 36 belongs to OffAxis3Bottom
''' above.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCameraIsometricOffAxis3LeftResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the one GeneralPurpose action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GeneralPurpose)
        ' Its only entry.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Group 3's Left, sharing the Left position with the first two groups.
            Return "msoCameraIsometricOffAxis3Left"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Integer result id.
            Return Global.cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Preset camera subject.
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Keeps "offaxis3left", which matches the lowercased Name.
            Return "office.msopresetcamera.msocameraisometricoffaxis3left"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Delegates to Id.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Image key.
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Nested action for the value 34.
    ''' </summary>
    Public Class action_noparam

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same base call, with the subject id third and the result id fourth.
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, Global.cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Zero-argument check.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 34 continues the Left series in steps of 3: 28, 31, 34.
            Dim res As Result = Global.cyrevan.script.common.IntegerType.Result(34)
            ' Stores 34 before the flag is set.
            accessor.result = res
            accessor.resolved = True
            ' Returns the stored result.
            Return accessor.result
        End Function
    End Class

End Class
