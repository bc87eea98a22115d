' Exposes a button-set type and its named integer constants to the script resolver system, with
' one exported resolver class per element. MsoButtonSetTypeResolver takes an OfficeType subject
' and yields a value typed as OfficeMsoButtonSetTypeType. Each of the other fifteen resolvers
' takes that type as its subject and yields a fixed integer; together they use every value from 0
' through 14 exactly once. Every resolver registers one nested parameterless action in
' InitializeMetadata, and that action's subject and result ids repeat the resolver's own
' SubjectTypeIds and ResultTypeIds. Resolution calls CanHandle, which accepts only an accessor
' with no parameters, then Execute, which stores the result on the accessor, marks it resolved and
' returns it.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

    
''' <summary>
''' The Export attribute lets a composition container discover this class as an IElementResolver, so
''' the class needs no other registration. This resolver is the entry point of the chain: its
''' ResultTypeIds equals the SubjectTypeIds of every constant resolver in this file. Resolving
''' msoButtonSetOK therefore starts from an OfficeType subject, passes through this class to reach
''' the button-set type, and then reaches the constant.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoButtonSetTypeResolver
    Inherits AbstractOfficeResolver
    'MsoButtonSetType
    
    Protected Overrides Sub InitializeMetadata()
        ' This action gets ResolverActionAttributes.None, while every constant resolver's action
        ' gets Constant. Its Execute produces a Result that carries a type id and no chosen
        ' number.
        Dim k As action_noparam = New action_noparam(ResolverActionAttributes.None)
        ' _actions is inherited from AbstractOfficeResolver. This is the only action added in this
        ' class, so dropping it leaves nothing here that can handle the element.
        _actions.Add(k)
    End Sub
    
    ''' <summary>
    ''' The script-facing name keeps its mixed case, while Id below is all lowercase.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoButtonSetType"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This value must stay equal to the fourth argument of action_noparam's base
            ' constructor and to SubjectTypeIds of each constant resolver. If it changes, the
            ' constants no longer line up with the type this resolver produces.
            Return OfficeMsoButtonSetTypeType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the general OfficeType, so this element is reached from that type and
            ' not from the button-set type itself.
            Return OfficeType.Id
        End Get
    End Property
    
    ''' <summary>
    ''' The id is Shared so it can be read without an instance, and TypeId returns the same string.
    ''' Each constant resolver's Id extends this string with a dot and its lowercased name, for
    ''' example office.msobuttonsettype becomes office.msobuttonsettype.msobuttonsetok.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobuttonsettype"
        End Get
    End Property
    
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    
    ''' <summary>
    ''' This is the only image key here that differs from "constant", which all fifteen constant
    ''' resolvers return.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msobuttonsettype"
        End Get
    End Property
    
    ''' <summary>
    ''' Every resolver in this file nests its own class named action_noparam. Nesting keeps the
    ''' identical names from clashing, and each instance registers under the action name "noparam".
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The constructor passes OfficeType.Id and OfficeMsoButtonSetTypeType.Id, in the same
            ' order as this resolver's SubjectTypeIds and ResultTypeIds, along with the attributes
            ' chosen in InitializeMetadata.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoButtonSetTypeType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' An access that supplies one or more parameters makes CanHandle return False, so this
            ' action only takes the bare, argument-free form of the element.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function
        
        ''' <summary>
        ''' Execute ignores resolver, scope and context and works only through the accessor. It
        ''' writes result before setting resolved, so by the time resolved is True the accessor
        ''' already holds this call's Result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A new Result is built on every call, so no instance is shared between accessors.
            Dim res As Result = New Result()
            ' Only TypeId is set here. A subject carrying this type id is what the constant
            ' resolvers below accept through their SubjectTypeIds.
            res.TypeId = OfficeMsoButtonSetTypeType.Id
            accessor.result = res
            accessor.resolved = True
            ' The return value is the same object just stored on the accessor, so callers may read
            ' either one.
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoButtonSetOK to the integer 1. Like every constant resolver here, it uses the image
''' key "constant" and ResolverActionAttributes.Constant, and its Execute reads none of its
''' arguments, so the value never depends on the subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoButtonSetOKResolver
    Inherits AbstractOfficeResolver
    'msoButtonSetOK
    
    Protected Overrides Sub InitializeMetadata()
        ' Constant is the attribute shared by all fifteen fixed-value actions; only the type
        ' resolver above uses None.
        Dim k As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(k)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoButtonSetOK"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The IntegerType.Id result matches the IntegerType.Result call in Execute. Changing
            ' one without the other would make the reported result type disagree with the value
            ' that is produced.
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the type produced by MsoButtonSetTypeResolver, so this constant is
            ' reached only through that element.
            Return OfficeMsoButtonSetTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' The id is the type resolver's id followed by ".msobuttonsetok". Ids must stay unique
            ' across the exported resolvers.
            Return "office.msobuttonsettype.msobuttonsetok"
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
    
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids passed here repeat SubjectTypeIds and ResultTypeIds
            ' above, and every constant action in this file passes the same pair.
            MyBase.New("noparam", attributes, OfficeMsoButtonSetTypeType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A parameterised access is rejected here, and then Execute is never reached for it.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked case: an argument-free access to msoButtonSetOK passes Has0Params, and
            ' Execute builds IntegerType.Result(1), stores it on the accessor, sets resolved and
            ' returns it.
            Dim res As Result = IntegerType.Result(1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoButtonSetOkCancel to 3. The value 2 belongs to msoButtonSetCancel at the end of this
''' file, because the classes are not listed in numeric order.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoButtonSetOkCancelResolver
    Inherits AbstractOfficeResolver
    'msoButtonSetOkCancel
    
    Protected Overrides Sub InitializeMetadata()
        Dim k As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(k)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoButtonSetOkCancel"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoButtonSetTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' The id suffix is the lowercased name, so this id differs only in case from Name.
            Return "office.msobuttonsettype.msobuttonsetokcancel"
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
    
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoButtonSetTypeType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The result is the fixed integer 3, which is built anew on each call and does not
            ' depend on the subject.
            Dim res As Result = IntegerType.Result(3)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoButtonSetNone to 0. Zero is an ordinary value here, not a sign of failure: Execute
''' still returns a Result and marks the accessor resolved.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoButtonSetNoneResolver
    Inherits AbstractOfficeResolver
    'msoButtonSetNone
    
    Protected Overrides Sub InitializeMetadata()
        Dim k As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(k)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoButtonSetNone"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoButtonSetTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobuttonsettype.msobuttonsetnone"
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
    
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoButtonSetTypeType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The same zero-parameter rule holds, so even this zero-valued constant cannot be
            ' called with arguments.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' IntegerType.Result(0) is returned as a normal resolved result, the lowest value in
            ' the set.
            Dim res As Result = IntegerType.Result(0)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoButtonSetYesNo to 4. It follows 3 for msoButtonSetOkCancel, and 5 comes next.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoButtonSetYesNoResolver
    Inherits AbstractOfficeResolver
    'msoButtonSetYesNo
    
    Protected Overrides Sub InitializeMetadata()
        Dim k As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(k)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoButtonSetYesNo"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoButtonSetTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' The lowercase id is kept separate from the mixed-case Name above, so lookups by id
            ' and by name use different strings.
            Return "office.msobuttonsettype.msobuttonsetyesno"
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
    
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoButtonSetTypeType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Trace: an argument-free msoButtonSetYesNo yields IntegerType.Result(4) on the
            ' accessor, with resolved set to True.
            Dim res As Result = IntegerType.Result(4)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoButtonSetYesNoCancel to 5. Its only differences from msoButtonSetYesNo are the name,
''' the id and the number.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoButtonSetYesNoCancelResolver
    Inherits AbstractOfficeResolver
    'msoButtonSetYesNoCancel
    
    Protected Overrides Sub InitializeMetadata()
        Dim k As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(k)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoButtonSetYesNoCancel"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoButtonSetTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobuttonsettype.msobuttonsetyesnocancel"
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
    
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoButtonSetTypeType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The fixed value is 5, and nothing in the accessor, scope or context can change it.
            Dim res As Result = IntegerType.Result(5)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoButtonSetBackClose to 6. It begins a run of four consecutive values, 6 to 8 here and
''' 7 in the next class.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoButtonSetBackCloseResolver
    Inherits AbstractOfficeResolver
    'msoButtonSetBackClose
    
    Protected Overrides Sub InitializeMetadata()
        Dim k As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(k)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoButtonSetBackClose"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoButtonSetTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' If this id or the type prefix changes, every constant id built from that prefix
            ' needs the same change.
            Return "office.msobuttonsettype.msobuttonsetbackclose"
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
    
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoButtonSetTypeType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' IntegerType.Result(6) is stored on the accessor before resolved is set.
            Dim res As Result = IntegerType.Result(6)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoButtonSetNextClose to 7.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoButtonSetNextCloseResolver
    Inherits AbstractOfficeResolver
    'msoButtonSetNextClose
    
    Protected Overrides Sub InitializeMetadata()
        Dim k As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(k)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoButtonSetNextClose"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoButtonSetTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobuttonsettype.msobuttonsetnextclose"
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
    
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoButtonSetTypeType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Parameters are refused here as in every constant action, so a call form with
            ' arguments finds no handler in this class.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The fixed value is 7, one above msoButtonSetBackClose.
            Dim res As Result = IntegerType.Result(7)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoButtonSetBackNextClose to 8. The next class in file order jumps to 11, and 9 and 10
''' appear further down.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoButtonSetBackNextCloseResolver
    Inherits AbstractOfficeResolver
    'msoButtonSetBackNextClose
    
    Protected Overrides Sub InitializeMetadata()
        Dim k As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(k)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoButtonSetBackNextClose"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoButtonSetTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' The id is the type prefix plus the lowercased name.
            Return "office.msobuttonsettype.msobuttonsetbacknextclose"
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
    
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoButtonSetTypeType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked case: an argument-free access yields IntegerType.Result(8) as the resolved
            ' result.
            Dim res As Result = IntegerType.Result(8)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoButtonSetSearchClose to 11. Values 9, 10 and 12 are defined in later classes, so
''' before adding a constant, check the numbers across the whole file.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoButtonSetSearchCloseResolver
    Inherits AbstractOfficeResolver
    'msoButtonSetSearchClose
    
    Protected Overrides Sub InitializeMetadata()
        Dim k As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(k)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoButtonSetSearchClose"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoButtonSetTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' Like the other constant ids, this one must not collide with any exported resolver's
            ' id.
            Return "office.msobuttonsettype.msobuttonsetsearchclose"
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
    
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoButtonSetTypeType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The fixed value is 11, and a new Result is built on each call.
            Dim res As Result = IntegerType.Result(11)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoButtonSetYesAllNoCancel to 14, the highest value used in this file.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoButtonSetYesAllNoCancelResolver
    Inherits AbstractOfficeResolver
    'msoButtonSetYesAllNoCancel
    
    Protected Overrides Sub InitializeMetadata()
        Dim k As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(k)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoButtonSetYesAllNoCancel"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoButtonSetTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobuttonsettype.msobuttonsetyesallnocancel"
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
    
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The argument order matches every other constant action: name, attributes, subject
            ' id, then result id.
            MyBase.New("noparam", attributes, OfficeMsoButtonSetTypeType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' IntegerType.Result(14) is the value an argument-free access receives.
            Dim res As Result = IntegerType.Result(14)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoButtonSetTipsOptionsClose to 13, which sits between 12 for
''' msoButtonSetBackNextSnooze and 14 in the previous class.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoButtonSetTipsOptionsCloseResolver
    Inherits AbstractOfficeResolver
    'msoButtonSetTipsOptionsClose
    
    Protected Overrides Sub InitializeMetadata()
        Dim k As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(k)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoButtonSetTipsOptionsClose"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoButtonSetTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' The id keeps the full lowercased name as its suffix.
            Return "office.msobuttonsettype.msobuttonsettipsoptionsclose"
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
    
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoButtonSetTypeType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The fixed value is 13, and Execute reads none of its arguments.
            Dim res As Result = IntegerType.Result(13)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoButtonSetAbortRetryIgnore to 10.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoButtonSetAbortRetryIgnoreResolver
    Inherits AbstractOfficeResolver
    'msoButtonSetAbortRetryIgnore
    
    Protected Overrides Sub InitializeMetadata()
        Dim k As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(k)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoButtonSetAbortRetryIgnore"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoButtonSetTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' The dot-separated id ties this constant to the button-set type id prefix.
            Return "office.msobuttonsettype.msobuttonsetabortretryignore"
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
    
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoButtonSetTypeType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' IntegerType.Result(10) is stored on the accessor, and the accessor is then marked
            ' resolved.
            Dim res As Result = IntegerType.Result(10)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoButtonSetRetryCancel to 9, one of the values skipped between
''' msoButtonSetBackNextClose (8) and msoButtonSetSearchClose (11).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoButtonSetRetryCancelResolver
    Inherits AbstractOfficeResolver
    'msoButtonSetRetryCancel
    
    Protected Overrides Sub InitializeMetadata()
        Dim k As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(k)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoButtonSetRetryCancel"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoButtonSetTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobuttonsettype.msobuttonsetretrycancel"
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
    
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoButtonSetTypeType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A parameterised access gets False here, and the nested action takes no other form.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The fixed value is 9, returned as the same object placed on the accessor.
            Dim res As Result = IntegerType.Result(9)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoButtonSetBackNextSnooze to 12. With 9 and 10 defined above, only 2 is still missing
''' from the range 0 to 14 at this point in the file.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoButtonSetBackNextSnoozeResolver
    Inherits AbstractOfficeResolver
    'msoButtonSetBackNextSnooze
    
    Protected Overrides Sub InitializeMetadata()
        Dim k As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(k)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoButtonSetBackNextSnooze"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoButtonSetTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' The id follows the shared pattern of the type prefix plus the lowercased name.
            Return "office.msobuttonsettype.msobuttonsetbacknextsnooze"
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
    
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoButtonSetTypeType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' IntegerType.Result(12) is built on each argument-free call.
            Dim res As Result = IntegerType.Result(12)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoButtonSetCancel to 2, which completes the values 0 through 14 with none repeated
''' across the fifteen constant resolvers.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoButtonSetCancelResolver
    Inherits AbstractOfficeResolver
    'msoButtonSetCancel
    
    Protected Overrides Sub InitializeMetadata()
        Dim k As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(k)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoButtonSetCancel"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoButtonSetTypeType.Id
        End Get
    End Property
    
    Public Shared ReadOnly Property Id As String
        Get
            ' This is the shortest constant suffix here, and it still sits under the shared type
            ' prefix.
            Return "office.msobuttonsettype.msobuttonsetcancel"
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
    
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoButtonSetTypeType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The same zero-parameter guard ends the file. Every action here accepts exactly the
            ' argument-free case.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Trace: an argument-free msoButtonSetCancel gives IntegerType.Result(2), stores it on
            ' the accessor, sets resolved to True and returns it.
            Dim res As Result = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
