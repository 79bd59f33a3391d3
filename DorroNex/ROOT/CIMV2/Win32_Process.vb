' Wraps the WMI Win32_Process class in ROOT\CIMV2 as a typed component. Each instance keeps one
' late-bound management object in curObj and exposes its values as typed properties, with
' IsXxxNull companions and ShouldSerializeXxx hooks for designers. Instances come from the
' constructors, which take a key handle or path and check it against the class name, or from
' GetInstances, whose results ProcessCollection and its enumerator wrap one by one, or from
' CreateInstance. The shared StaticScope is the scope the shared query and creation methods fall
' back to when no scope is passed. Create, GetOwner, GetOwnerSid, SetPriority and Terminate invoke
' the WMI methods with privileges enabled on the scope, then put back the earlier setting, while
' ToDateTime and ToDmtfDateTime convert DMTF datetime strings for the date properties.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

Namespace ROOT.CIMV2
Public Class Process
    Inherits System.ComponentModel.Component
	
	#Region "Private variables for properties"
		''' <summary>
		''' Shared by every instance and every shared method through StaticScope. When a shared
		''' query or CreateInstance gets no scope and this is still Nothing, they build a fresh
		''' scope on the CIMV2 namespace instead.
		''' </summary>
		Private Shared statMgmtScope As ManagementScope
		
		''' <summary>
		''' System-property view (the double-underscore values) built over the same object that
		''' curObj points to. It stays Nothing until a constructor binds an object.
		''' </summary>
		Private PrivateSystemProperties As ManagementSystemProperties
		''' <summary>
		''' The bound ManagementObject for a normal, non-embedded instance. Put, Delete and every
		''' instance method invocation go through it, so it is Nothing and unusable in embedded
		''' mode.
		''' </summary>
		Private PrivateLateBoundObject As System.Management.ManagementObject
		Private AutoCommitProp As Boolean
        ''' <summary>
        ''' Holds a ManagementBaseObject handed to the base-object constructor. Such an object has
        ''' no path or scope of its own, which is why the embedded flag disables the members that
        ''' need them.
        ''' </summary>
        Private embeddedObj As System.Management.ManagementBaseObject

        ''' <summary>
        ''' Whichever object is active: the bound ManagementObject or the embedded base object.
        ''' Every property getter reads through this field, so it must be assigned before any value
        ''' is read.
        ''' </summary>
        Private curObj As System.Management.ManagementBaseObject
        ''' <summary>
        ''' Set True only when the base-object constructor accepts its argument. Scope, Path,
        ''' CommitObject and the method wrappers test it and fall back to Nothing, no action or a
        ''' zero return.
        ''' </summary>
        Private isEmbedded As Boolean

        ''' <summary>
        ''' Namespace and class name used by CreateInstance and Create to build their paths. The
        ''' class name is also the fallback answer of ManagementClassName when no object is bound.
        ''' </summary>
        Private Shared CreatedWmiNamespace As String = "ROOT\CIMV2"
        Private Shared CreatedClassName As String = "Win32_Process"


#End Region

    ''' <summary>
    ''' The integers match the codes WMI reports in the ExecutionState property. NULL_ENUM_VALUE
    ''' (10) is the value the ExecutionState getter returns when WMI gives no value at all.
    ''' </summary>
    Public Enum ExecutionStateValues
        Unknown0 = 0
        Other0 = 1
        Ready = 2
        Running = 3
        Blocked = 4
        Suspended_Blocked = 5
        Suspended_Ready = 6
        Terminated = 7
        Stopped = 8
        Growing = 9
        NULL_ENUM_VALUE = 10
    End Enum
	
	#Region "Constructors"

		''' <summary>
		''' Passes no path, so no class-name check runs and a new, unbound ManagementObject is
		''' created. This is the only constructor without a resume-on-error handler, so a failure
		''' here reaches the caller.
		''' </summary>
		Public Sub New()
			MyBase.New()
			InitializeObject(Nothing, Nothing, Nothing)
		End Sub
		
		''' <summary>
		''' ConstructPath turns the handle into an object path; for example "1234" becomes
		''' ROOT\CIMV2:Win32_Process.Handle="1234". Because errors are resumed, an ArgumentException
		''' thrown by InitializeObject is absorbed and the instance is left with curObj set to
		''' Nothing.
		''' </summary>
		Public Sub New(keyHandle As String)
			MyBase.New()
On Error Resume Next
			InitializeObject(Nothing, New System.Management.ManagementPath(ConstructPath(keyHandle)), Nothing)
		End Sub
		
		''' <summary>
		''' Same as the handle constructor but binds inside the given scope. A Nothing scope is
		''' passed straight through to the ManagementObject constructor.
		''' </summary>
		Public Sub New(mgmtScope As System.Management.ManagementScope, keyHandle As String)
			MyBase.New()
On Error Resume Next
			InitializeObject(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyHandle)), Nothing)
		End Sub
		
		''' <summary>
		''' Binds to an explicit path with retrieval options. A path whose class name does not match
		''' is rejected in InitializeObject, and the resumed error leaves the instance unbound.
		''' </summary>
		Public Sub New(path As System.Management.ManagementPath, getOptions As System.Management.ObjectGetOptions)
			MyBase.New()
On Error Resume Next
			InitializeObject(Nothing, path, getOptions)
		End Sub
			
		''' <summary>
		''' Path plus scope without options. Nothing options are handed on unchanged to the
		''' ManagementObject constructor.
		''' </summary>
		Public Sub New(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath)
			MyBase.New()
On Error Resume Next
			InitializeObject(mgmtScope, path, Nothing)
		End Sub
		
		''' <summary>
		''' Path-only form. It shares the class check and the swallowed-failure behaviour of the
		''' other path constructors.
		''' </summary>
		Public Sub New(path As System.Management.ManagementPath)
			MyBase.New()
On Error Resume Next
			InitializeObject(Nothing, path, Nothing)
		End Sub
			
		''' <summary>
		''' Full form. Every other path constructor forwards to the same InitializeObject with some
		''' arguments set to Nothing.
		''' </summary>
		Public Sub New(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath, getOptions As System.Management.ObjectGetOptions)
			MyBase.New()
On Error Resume Next
			InitializeObject(mgmtScope, path, getOptions)
		End Sub
		
		''' <summary>
		''' Wraps an existing ManagementObject, such as one produced by a query, without fetching it
		''' again. If the object is neither Win32_Process nor derived from it, all fields stay
		''' Nothing and every getter returns its default.
		''' </summary>
		Public Sub New(theObject As System.Management.ManagementObject)
			MyBase.New()
On Error Resume Next
            Initialize()
			' Initialize has just reset the flags, so the class check compares against
			' "Win32_Process" because curObj is still unbound.
			If (CheckIfProperClass(theObject) = True) Then
				PrivateLateBoundObject = theObject
				PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
                curObj = PrivateLateBoundObject
            End If
		End Sub

        ''' <summary>
        ''' Wraps a ManagementBaseObject that is not a full ManagementObject, for example a value
        ''' nested inside another WMI object, and switches the instance into embedded mode. A
        ''' ManagementObject argument picks the overload above instead, because it is the more
        ''' specific type.
        ''' </summary>
        Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
            MyBase.New()
            On Error Resume Next
            Initialize()
            If (CheckIfProperClass(theObject) = True) Then
                embeddedObj = theObject
                PrivateSystemProperties = New ManagementSystemProperties(theObject)
                curObj = embeddedObj
                isEmbedded = True
            End If
        End Sub

#End Region
	
	#Region "Properties"

		''' <summary>
		''' Returns the fixed namespace string whatever object is bound.
		''' </summary>
		<Browsable(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
		Public ReadOnly Property OriginatingNamespace() As String
			Get
On Error Resume Next
				Return "ROOT\CIMV2"
			End Get
        End Property

        ''' <summary>
        ''' Reports the bound object's actual __CLASS, so a wrapped instance of a derived class
        ''' gives the derived name. It falls back to "Win32_Process" when nothing is bound or
        ''' __CLASS is empty.
        ''' </summary>
        <Browsable(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public Overloads ReadOnly Property ManagementClassName() As String
            Get
                On Error Resume Next
                ' CheckIfProperClass compares against this value. Before any object is bound, that
                ' comparison is therefore against the constant class name.
                Dim RetVal As String = CreatedClassName
                If (curObj Is Nothing) = False Then
                    If (curObj.ClassPath Is Nothing) = False Then
                        RetVal = CStr(curObj.Item("__CLASS"))
                        If RetVal Is Nothing OrElse RetVal Is String.Empty Then
                            RetVal = CreatedClassName
                        End If
                    End If
                End If
                Return RetVal
            End Get
        End Property

		''' <summary>
		''' Nothing until a constructor has accepted an object.
		''' </summary>
		<Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
		Public ReadOnly Property SystemProperties() As ManagementSystemProperties
			Get
On Error Resume Next
				Return PrivateSystemProperties
			End Get
		End Property
		
		''' <summary>
		''' Gives callers the raw object, either the ManagementObject or the embedded base object,
		''' for properties this wrapper does not expose.
		''' </summary>
		<Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
		Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
			Get
On Error Resume Next
                Return curObj
			End Get
		End Property
		
		''' <summary>
		''' An embedded object has no scope, so the getter yields Nothing and the setter ignores the
		''' value in that mode.
		''' </summary>
		<Browsable(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
		Public Property Scope() As ManagementScope
			Get
On Error Resume Next
				If (isEmbedded = False) Then
					Return PrivateLateBoundObject.Scope
				Else
					Return Nothing
				End If
			End Get
			Set
On Error Resume Next
				If (isEmbedded = False) Then
					PrivateLateBoundObject.Scope = value
				End If
			End Set
		End Property
		
		''' <summary>
		''' Initialize sets this flag True. Its setter only stores the value.
		''' </summary>
		<Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
		Public Property AutoCommit() As Boolean
			Get
				Return AutoCommitProp
			End Get
			Set
On Error Resume Next
				AutoCommitProp = value
			End Set
		End Property
		
		''' <summary>
		''' Nothing in embedded mode. The setter applies a new path only when CheckIfProperClass
		''' accepts it, so a path to another class is ignored without raising an error.
		''' </summary>
		<Browsable(True)> _
		Public Property Path() As ManagementPath
			Get
On Error Resume Next
				If (isEmbedded = False) Then
					Return PrivateLateBoundObject.Path
				Else
					Return Nothing
				End If
			End Get
			Set
On Error Resume Next
				If (isEmbedded = False) Then
					If (CheckIfProperClass(Nothing, value, Nothing) = True) Then PrivateLateBoundObject.Path = value
				End If
			End Set
		End Property
		
		''' <summary>
		''' Writing this changes the default scope for every later shared call in the process, not
		''' just for one instance.
		''' </summary>
		<Browsable(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
		Public Shared Property StaticScope() As ManagementScope
			Get
On Error Resume Next
				Return statMgmtScope
			End Get
			Set
On Error Resume Next
				statMgmtScope = value
			End Set
		End Property
		
        ''' <summary>
        ''' String getters cast the raw value, so a value WMI does not supply comes back as Nothing.
        ''' The resumed handler also yields Nothing when curObj itself is unbound.
        ''' </summary>
        <Browsable(True), Description("The Caption property is a short textual description (one-line string) of the object."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property Caption() As String
            Get
On Error Resume Next
                Return CType(curObj("Caption"), String)
			End Get
		End Property
		
        ''' <summary>
        ''' Like the other string getters, this returns Nothing both when the value is absent and
        ''' when reading it fails, so callers cannot tell those two cases apart.
        ''' </summary>
        <Browsable(True), Description("The CommandLine property specifies the command line used to start a particular process, if applicable."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property CommandLine() As String
			Get
On Error Resume Next
                Return CType(curObj("CommandLine"), String)
			End Get
		End Property
		
        <Browsable(True), Description("CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property CreationClassName() As String
			Get
On Error Resume Next
                Return CType(curObj("CreationClassName"), String)
			End Get
		End Property
		
		''' <summary>
		''' Lets callers tell an absent CreationDate from a real one, because the CreationDate
		''' getter returns DateTime.MinValue for both an absent value and an early date.
		''' ShouldSerializeCreationDate relies on it.
		''' </summary>
		<Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
		Public ReadOnly Property IsCreationDateNull() As Boolean
			Get
On Error Resume Next
                If (curObj("CreationDate") Is Nothing) Then
					Return True
				Else
					Return False
				End If
			End Get
		End Property
		
		''' <summary>
		''' The raw value is a DMTF datetime string, which ToDateTime turns into local DateTime.
		''' When it is absent the getter returns DateTime.MinValue instead.
		''' </summary>
		<TypeConverter(GetType(WMIValueTypeConverter)), Browsable(True), Description("Time that the process began executing."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
		Public ReadOnly Property CreationDate() As DateTime
			Get
On Error Resume Next
                If Not (curObj("CreationDate") Is Nothing) Then
					Return ToDateTime(CType(curObj("CreationDate"), String))
				Else
					Return DateTime.MinValue
				End If
			End Get
		End Property
		
        <Browsable(True), Description("CSCreationClassName contains the scoping computer system's creation class name."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property CSCreationClassName() As String
            Get
On Error Resume Next
                Return CType(curObj("CSCreationClassName"), String)
            End Get
        End Property
		
        <Browsable(True), Description("The scoping computer system's name."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property CSName() As String
            Get
On Error Resume Next
                Return CType(curObj("CSName"), String)
			End Get
		End Property
		
        <Browsable(True), Description("The Description property provides a textual description of the object. "), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property Description() As String
            Get
On Error Resume Next
                Return CType(curObj("Description"), String)
            End Get
        End Property

        <Browsable(True), Description("The ExecutablePath property indicates the path to the executable file of the process." & ControlChars.Lf & "Example: C:\WINDOWS\EXPLORER.EXE"), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property ExecutablePath() As String
            Get
On Error Resume Next
                Return CType(curObj("ExecutablePath"), String)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsExecutionStateNull() As Boolean
            Get
On Error Resume Next
                If (curObj("ExecutionState") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Absent values map to 10, NULL_ENUM_VALUE. A present value is converted to Int32 and cast
        ''' without range checking, so an integer outside 0 to 10 still comes back as an unnamed
        ''' enum value.
        ''' </summary>
        <Browsable(True), Description("Indicates the current operating condition of the process. Values include ready (2), running (3), and blocked (4), among others."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property ExecutionState() As ExecutionStateValues
            Get
On Error Resume Next
                If (curObj("ExecutionState") Is Nothing) Then
                    Return CType(System.Convert.ToInt32(10), ExecutionStateValues)
                Else
                    Return CType(System.Convert.ToInt32(curObj("ExecutionState")), ExecutionStateValues)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Handle is the key that ConstructPath places into object paths, so an instance built from
        ''' a handle string reads back the same value here.
        ''' </summary>
        <Browsable(True), Description("A string used to identify the process. A process ID is a kind of process handle."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property Handle() As String
            Get
On Error Resume Next
                Return CType(curObj("Handle"), String)
            End Get
        End Property


        ''' <summary>
        ''' Each IsXxxNull property tests only whether the raw value is Nothing. The matching
        ''' numeric getter cannot show this, because it reports absence as zero.
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsHandleCountNull() As Boolean
            Get
On Error Resume Next
                If (curObj("HandleCount") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' An absent value returns 0, the same as a real count of zero; check IsHandleCountNull to
        ''' tell them apart. A present value is cast from the boxed WMI integer to UInteger.
        ''' </summary>
        <TypeConverter(GetType(WMIValueTypeConverter)), Browsable(True), Description("The HandleCount property specifies the total number of handles currently open by this process. This number is the sum of the handles currently open by each thread in this process. A handle is used to examine or modify the system resources. Each handle has an entry in an internally maintained table. These entries contain the addresses of the resources and the means to identify the resource type."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property HandleCount() As UInteger
            Get
On Error Resume Next
                If (curObj("HandleCount") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("HandleCount"), UInteger)
                End If
            End Get
        End Property


        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsInstallDateNull() As Boolean
            Get
On Error Resume Next
                If (curObj("InstallDate") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Same pattern as CreationDate: DMTF string through ToDateTime, or DateTime.MinValue when
        ''' absent.
        ''' </summary>
        <Browsable(True), Description("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property InstallDate() As DateTime
            Get
On Error Resume Next
                If Not (curObj("InstallDate") Is Nothing) Then
                    Return ToDateTime(CType(curObj("InstallDate"), String))
                Else
                    Return DateTime.MinValue
                End If
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsKernelModeTimeNull() As Boolean
            Get
On Error Resume Next
                If (curObj("KernelModeTime") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' The value is in 100-nanosecond units, so 10,000,000 equals one second of kernel time. An
        ''' absent value reads as 0.
        ''' </summary>
        <Browsable(True), TypeConverter(GetType(WMIValueTypeConverter)), Description("Time in kernel mode, in 100 nanoseconds. If this information is not available, a value of 0 should be used."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property KernelModeTime() As ULong
            Get
On Error Resume Next
                If (curObj("KernelModeTime") Is Nothing) Then
                    Return Convert.ToUInt64(0)
                Else
                    Return CType(curObj("KernelModeTime"), ULong)
                End If
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsMaximumWorkingSetSizeNull() As Boolean
            Get
On Error Resume Next
                If (curObj("MaximumWorkingSetSize") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' 32-bit unsigned getter; the absent case yields 0 via Convert.ToUInt32.
        ''' </summary>
        <Browsable(True), TypeConverter(GetType(WMIValueTypeConverter)), Description("The MaximumWorkingSetSize property indicates the maximum working set size of the process. The working set of a process is the set of memory pages currently visible to the process in physical RAM. These pages are resident and available for an application to use without triggering a page fault." & ControlChars.Lf & "Example: 1413120."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property MaximumWorkingSetSize() As UInteger
            Get
On Error Resume Next
                If (curObj("MaximumWorkingSetSize") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("MaximumWorkingSetSize"), UInteger)
                End If
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsMinimumWorkingSetSizeNull() As Boolean
            Get
On Error Resume Next
                If (curObj("MinimumWorkingSetSize") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Same unsigned 32-bit pattern as MaximumWorkingSetSize. Callers comparing the two should
        ''' test both IsXxxNull flags first, since absent values read as 0.
        ''' </summary>
        <Browsable(True), Description("The MinimumWorkingSetSize property indicates the minimum working set size of the process. The working set of a process is the set of memory pages currently visible to the process in physical RAM. These pages are resident and available for an application to use without triggering a page fault." & ControlChars.Lf & "Example: 20480."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property MinimumWorkingSetSize() As UInteger
            Get
On Error Resume Next
                If (curObj("MinimumWorkingSetSize") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("MinimumWorkingSetSize"), UInteger)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read-only pass-through of the WMI string. Nothing when absent.
        ''' </summary>
        <Browsable(True), Description("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property Name() As String
            Get
On Error Resume Next
                Return CType(curObj("Name"), String)
            End Get
        End Property


        <Browsable(True), Description("The scoping operating system's creation class name."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property OSCreationClassName() As String
            Get
On Error Resume Next
                Return CType(curObj("OSCreationClassName"), String)
            End Get
        End Property

        <Browsable(True), Description("The scoping operating system's name."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property OSName() As String
            Get
On Error Resume Next
                Return CType(curObj("OSName"), String)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsOtherOperationCountNull() As Boolean
            Get
On Error Resume Next
                If (curObj("OtherOperationCount") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' 64-bit counter; an absent value yields 0 via Convert.ToUInt64, otherwise the boxed value
        ''' is cast to ULong.
        ''' </summary>
        <Browsable(True), Description("The OtherOperationCount property specifies the number of I/O operations performed, other than read and write operations."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property OtherOperationCount() As ULong
            Get
On Error Resume Next
                If (curObj("OtherOperationCount") Is Nothing) Then
                    Return Convert.ToUInt64(0)
                Else
                    Return CType(curObj("OtherOperationCount"), ULong)
                End If
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsOtherTransferCountNull() As Boolean
            Get
On Error Resume Next
                If (curObj("OtherTransferCount") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        <Browsable(True), Description("The OtherTransferCount property specifies the amount of data transferred during operations other than read and write operations."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property OtherTransferCount() As ULong
            Get
On Error Resume Next
                If (curObj("OtherTransferCount") Is Nothing) Then
                    Return Convert.ToUInt64(0)
                Else
                    Return CType(curObj("OtherTransferCount"), ULong)
                End If
            End Get
        End Property


        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsPageFaultsNull() As Boolean
            Get
On Error Resume Next
                If (curObj("PageFaults") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Counts page faults as a 32-bit unsigned value. Absent becomes 0.
        ''' </summary>
        <Browsable(True), Description("The PageFaults property indicates the number of page faults generated by the process." & ControlChars.Lf & "Example: 10"), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property PageFaults() As UInteger
            Get
On Error Resume Next
                If (curObj("PageFaults") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("PageFaults"), UInteger)
                End If
            End Get
        End Property
        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsPageFileUsageNull() As Boolean
            Get
On Error Resume Next
                If (curObj("PageFileUsage") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        <Browsable(True), Description("The PageFileUsage property indicates the amountof page file space currently being used by the process." & ControlChars.Lf & "Example: 102435"), TypeConverter(GetType(WMIValueTypeConverter)), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property PageFileUsage() As UInteger
            Get
On Error Resume Next
                If (curObj("PageFileUsage") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("PageFileUsage"), UInteger)
                End If
            End Get
        End Property


        ''' <summary>
        ''' Process IDs can be zero for real, so this flag is the only way to tell that
        ''' ParentProcessId was not supplied.
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsParentProcessIdNull() As Boolean
            Get
On Error Resume Next
                If (curObj("ParentProcessId") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns 0 when absent. Compare CreationDate values before trusting the parent link,
        ''' since IDs are reused.
        ''' </summary>
        <Browsable(True), TypeConverter(GetType(WMIValueTypeConverter)), Description("The ParentProcessId property specifies the unique identifier of the process that created this process. Process identifier numbers are reused, so they only identify a process for the lifetime of that process. It is possible that the process identified by ParentProcessId has terminated, so ParentProcessId may not refer to an running process. It is also possible that ParentProcessId incorrectly refers to a process which re-used that process identifier. The CreationDate property can be used to determine whether the specified parent was created after this process was created."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property ParentProcessId() As UInteger
            Get
On Error Resume Next
                If (curObj("ParentProcessId") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("ParentProcessId"), UInteger)
                End If
            End Get
        End Property


        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsPeakPageFileUsageNull() As Boolean
            Get
On Error Resume Next
                If (curObj("PeakPageFileUsage") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        <Browsable(True), TypeConverter(GetType(WMIValueTypeConverter)), Description("The PeakPageFileUsage property indicates the maximum amount of page file space  used during the life of the process." & ControlChars.Lf & "Example: 102367"), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property PeakPageFileUsage() As UInteger
            Get
On Error Resume Next
                If (curObj("PeakPageFileUsage") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("PeakPageFileUsage"), UInteger)
                End If
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsPeakVirtualSizeNull() As Boolean
            Get
On Error Resume Next
                ' Presence test for PeakVirtualSize; ShouldSerializePeakVirtualSize negates it.
                If (curObj("PeakVirtualSize") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' 64-bit unsigned peak size, zero when not supplied.
        ''' </summary>
        <Browsable(True), TypeConverter(GetType(WMIValueTypeConverter)), Description("The PeakVirtualSize property specifies the maximum virtual address space the process has used at any one time. Use of virtual address space does not necessarily imply corresponding use of either disk or main memory pages. However, virtual space is finite, and by using too much, the process might limit its ability to load libraries."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property PeakVirtualSize() As ULong
            Get
On Error Resume Next
                If (curObj("PeakVirtualSize") Is Nothing) Then
                    Return Convert.ToUInt64(0)
                Else
                    Return CType(curObj("PeakVirtualSize"), ULong)
                End If
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsPeakWorkingSetSizeNull() As Boolean
            Get
On Error Resume Next
                If (curObj("PeakWorkingSetSize") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        <Browsable(True), Description("The PeakWorkingSetSize property indicates the peak working set size of the process." & ControlChars.Lf & "Example: 1413120"), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property PeakWorkingSetSize() As UInteger
            Get
On Error Resume Next
                If (curObj("PeakWorkingSetSize") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("PeakWorkingSetSize"), UInteger)
                End If
            End Get
        End Property


        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsPriorityNull() As Boolean
            Get
On Error Resume Next
                If (curObj("Priority") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read-only snapshot of the value held by the bound object. Changing it goes through
        ''' SetPriority, and this getter shows the new value only after the object is fetched again.
        ''' </summary>
        <Browsable(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The Priority property indicates the scheduling priority of the process within the operating system. The higher the value, the higher priority the process receives. Priority values can range from 0 (lowest priority) to 31 (highest priority)." & ControlChars.Lf & "Example: 7.")> Public ReadOnly Property Priority() As UInteger
            Get
On Error Resume Next
                If (curObj("Priority") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("Priority"), UInteger)
                End If
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsPrivatePageCountNull() As Boolean
            Get
On Error Resume Next
                If (curObj("PrivatePageCount") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        <Browsable(True), Description("The PrivatePageCount property specifies the current number of pages allocated that are accessible only to this process "), TypeConverter(GetType(WMIValueTypeConverter)), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property PrivatePageCount() As ULong
            Get
On Error Resume Next
                If (curObj("PrivatePageCount") Is Nothing) Then
                    Return Convert.ToUInt64(0)
                Else
                    Return CType(curObj("PrivatePageCount"), ULong)
                End If
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsProcessIdNull() As Boolean
            Get
On Error Resume Next
                If (curObj("ProcessId") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Absent reads as 0. Create reports the ID of a newly started process through its ByRef
        ''' ProcessId argument rather than through an instance of this class.
        ''' </summary>
        <Browsable(True), Description("The ProcessId property contains the global process identifier that can be used to identify a process. The value is valid from the creation of the process until the process is terminated."), TypeConverter(GetType(WMIValueTypeConverter)), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property ProcessId() As UInteger
            Get
On Error Resume Next
                If (curObj("ProcessId") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("ProcessId"), UInteger)
                End If
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsQuotaNonPagedPoolUsageNull() As Boolean
            Get
On Error Resume Next
                If (curObj("QuotaNonPagedPoolUsage") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' The quota and pool getters (this one and the three after it) all share the same
        ''' absent-is-zero rule.
        ''' </summary>
        <Browsable(True), Description("The QuotaNonPagedPoolUsage property indicates the quota amount of non-paged pool usage for the process." & ControlChars.Lf & "Example: 15"), TypeConverter(GetType(WMIValueTypeConverter)), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property QuotaNonPagedPoolUsage() As UInteger
            Get
On Error Resume Next
                If (curObj("QuotaNonPagedPoolUsage") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("QuotaNonPagedPoolUsage"), UInteger)
                End If
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsQuotaPagedPoolUsageNull() As Boolean
            Get
On Error Resume Next
                If (curObj("QuotaPagedPoolUsage") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        <Browsable(True), TypeConverter(GetType(WMIValueTypeConverter)), Description("The QuotaPagedPoolUsage property indicates the quota amount of paged pool usage for the process." & ControlChars.Lf & "Example: 22"), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property QuotaPagedPoolUsage() As UInteger
            Get
On Error Resume Next
                If (curObj("QuotaPagedPoolUsage") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("QuotaPagedPoolUsage"), UInteger)
                End If
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsQuotaPeakNonPagedPoolUsageNull() As Boolean
            Get
On Error Resume Next
                If (curObj("QuotaPeakNonPagedPoolUsage") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        <Browsable(True), TypeConverter(GetType(WMIValueTypeConverter)), Description("The QuotaPeakNonPagedPoolUsage property indicates the peak quota amount of non-paged pool usage for the process." & ControlChars.Lf & "Example: 31"), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property QuotaPeakNonPagedPoolUsage() As UInteger
            Get
On Error Resume Next
                If (curObj("QuotaPeakNonPagedPoolUsage") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("QuotaPeakNonPagedPoolUsage"), UInteger)
                End If
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsQuotaPeakPagedPoolUsageNull() As Boolean
            Get
On Error Resume Next
                If (curObj("QuotaPeakPagedPoolUsage") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        <Browsable(True), TypeConverter(GetType(WMIValueTypeConverter)), Description("The QuotaPeakPagedPoolUsage property indicates the peak quota amount of paged pool usage for the process." & ControlChars.Lf & " Example: 31"), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property QuotaPeakPagedPoolUsage() As UInteger
            Get
On Error Resume Next
                If (curObj("QuotaPeakPagedPoolUsage") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("QuotaPeakPagedPoolUsage"), UInteger)
                End If
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsReadOperationCountNull() As Boolean
            Get
On Error Resume Next
                If (curObj("ReadOperationCount") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read, write and other I/O counters are 64-bit. Each pairs with an IsXxxNull flag for the
        ''' absent case.
        ''' </summary>
        <Browsable(True), Description("The ReadOperationCount property specifies the number of read operations performed."), TypeConverter(GetType(WMIValueTypeConverter)), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property ReadOperationCount() As ULong
            Get
On Error Resume Next
                If (curObj("ReadOperationCount") Is Nothing) Then
                    Return Convert.ToUInt64(0)
                Else
                    Return CType(curObj("ReadOperationCount"), ULong)
                End If
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsReadTransferCountNull() As Boolean
            Get
On Error Resume Next
                If (curObj("ReadTransferCount") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        <Browsable(True), Description("The ReadTransferCount property specifies the amount of data read."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property ReadTransferCount() As ULong
            Get
On Error Resume Next
                If (curObj("ReadTransferCount") Is Nothing) Then
                    Return Convert.ToUInt64(0)
                Else
                    Return CType(curObj("ReadTransferCount"), ULong)
                End If
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsSessionIdNull() As Boolean
            Get
On Error Resume Next
                If (curObj("SessionId") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Absent reads as 0, which is also a real session number, so test IsSessionIdNull first.
        ''' </summary>
        <Browsable(True), Description("The SessionId property specifies the unique identifier that is generated by the operating system when the session is created. A session spans a period of time from log in to log out on a particular system."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property SessionId() As UInteger
            Get
On Error Resume Next
                If (curObj("SessionId") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("SessionId"), UInteger)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Plain string pass-through; Nothing when WMI gives no status.
        ''' </summary>
        <Browsable(True), Description("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property Status() As String
            Get
On Error Resume Next
                Return CType(curObj("Status"), String)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsTerminationDateNull() As Boolean
            Get
On Error Resume Next
                If (curObj("TerminationDate") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' The "= False" form is the same presence test used by the other date getters. Absent
        ''' gives DateTime.MinValue.
        ''' </summary>
        <Browsable(True), Description("Time that the process was stopped or terminated."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property TerminationDate() As DateTime
            Get
On Error Resume Next
                If (curObj("TerminationDate") Is Nothing) = False Then
                    Return ToDateTime(CType(curObj("TerminationDate"), String))
                Else
                    Return DateTime.MinValue
                End If
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsThreadCountNull() As Boolean
            Get
On Error Resume Next
                If (curObj("ThreadCount") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Absent reads as 0, which is otherwise not a thread count a running process would report.
        ''' </summary>
        <Browsable(True), TypeConverter(GetType(WMIValueTypeConverter)), Description("The ThreadCount property specifies the number of active threads in this process. An instruction is the basic unit of execution in a processor, and a thread is the object that executes instructions. Every running process has at least one thread. This property is for computers running Windows NT only."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property ThreadCount() As UInteger
            Get
On Error Resume Next
                If (curObj("ThreadCount") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("ThreadCount"), UInteger)
                End If
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsUserModeTimeNull() As Boolean
            Get
On Error Resume Next
                If (curObj("UserModeTime") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Same 100-nanosecond unit as KernelModeTime; adding the two gives total CPU time in those
        ''' units.
        ''' </summary>
        <Browsable(True), TypeConverter(GetType(WMIValueTypeConverter)), Description("Time in user mode, in 100 nanoseconds. If this information is not available, a value of 0 should be used."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property UserModeTime() As ULong
            Get
On Error Resume Next
                If (curObj("UserModeTime") Is Nothing) Then
                    Return Convert.ToUInt64(0)
                Else
                    Return CType(curObj("UserModeTime"), ULong)
                End If
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsVirtualSizeNull() As Boolean
            Get
On Error Resume Next
                If (curObj("VirtualSize") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Current size as a 64-bit value; zero when absent.
        ''' </summary>
        <Browsable(True), TypeConverter(GetType(WMIValueTypeConverter)), Description("The VirtualSize property specifies the current size in bytes of the virtual address space the process is using. Use of virtual address space does not necessarily imply corresponding use of either disk or main memory pages. Virtual space is finite, and by using too much, the process can limit its ability to load libraries."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property VirtualSize() As ULong
            Get
On Error Resume Next
                If (curObj("VirtualSize") Is Nothing) Then
                    Return Convert.ToUInt64(0)
                Else
                    Return CType(curObj("VirtualSize"), ULong)
                End If
            End Get
        End Property

        ''' <summary>
        ''' String pass-through; Nothing when absent.
        ''' </summary>
        <Browsable(True), Description("The WindowsVersion property indicates the version of Windows in which the process is running." & ControlChars.Lf & "Example: 4.0"), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property WindowsVersion() As String
            Get
On Error Resume Next
                Return CType(curObj("WindowsVersion"), String)
            End Get
        End Property

        ''' <summary>
        ''' Presence test used by ShouldSerializeWorkingSetSize.
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsWorkingSetSizeNull() As Boolean
            Get
On Error Resume Next
                If (curObj("WorkingSetSize") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Unlike the 32-bit Maximum/Minimum/PeakWorkingSetSize getters, this one casts to ULong,
        ''' so do not mix them without widening.
        ''' </summary>
        <Browsable(True), Description("The amount of memory in bytes that a process needs to execute efficiently, for an operating system that uses page-based memory management. If an insufficient amount of memory is available (< working set size), thrashing will occur. If this information is not known, NULL or 0 should be entered.  If this data is provided, it could be monitored to understand a process' changing memory requirements as execution proceeds."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property WorkingSetSize() As ULong
            Get
On Error Resume Next
                If (curObj("WorkingSetSize") Is Nothing) Then
                    Return Convert.ToUInt64(0)
                Else
                    Return CType(curObj("WorkingSetSize"), ULong)
                End If
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsWriteOperationCountNull() As Boolean
            Get
On Error Resume Next
                If (curObj("WriteOperationCount") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        <Browsable(True), Description("The WriteOperationCount property specifies the number of write operations performed."), TypeConverter(GetType(WMIValueTypeConverter)), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property WriteOperationCount() As ULong
            Get
On Error Resume Next
                If (curObj("WriteOperationCount") Is Nothing) Then
                    Return Convert.ToUInt64(0)
                Else
                    Return CType(curObj("WriteOperationCount"), ULong)
                End If
            End Get
        End Property


        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsWriteTransferCountNull() As Boolean
            Get
On Error Resume Next
                If (curObj("WriteTransferCount") Is Nothing) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Last of the 64-bit I/O counters; absent gives 0.
        ''' </summary>
        <Browsable(True), TypeConverter(GetType(WMIValueTypeConverter)), Description("The WriteTransferCount property specifies the amount of data written."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property WriteTransferCount() As ULong
            Get
On Error Resume Next
                If (curObj("WriteTransferCount") Is Nothing) Then
                    Return Convert.ToUInt64(0)
                Else
                    Return CType(curObj("WriteTransferCount"), ULong)
                End If
            End Get
        End Property

#End Region


#Region "Shared Methods"

	''' <summary>
	''' A path that names the expected class is accepted without contacting WMI. Otherwise a
	''' ManagementObject is built from scope, path and options and its __CLASS and __DERIVATION are
	''' checked, which requires WMI to fetch the instance.
	''' </summary>
	Private Function CheckIfProperClass(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath, OptionsParam As System.Management.ObjectGetOptions) As Boolean
On Error Resume Next
	' The class-name compare ignores case and uses the invariant culture, so "win32_process" in a
	' path passes.
	If ((Not (path) Is Nothing) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then Return True Else Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
	End Function
		
	''' <summary>
	''' Accepts an object whose own class matches ManagementClassName or whose ancestor list
	''' contains it. A Nothing argument makes the __DERIVATION read fail, the handler resumes with
	''' parents still Nothing, and the function returns False.
	''' </summary>
	Private Function CheckIfProperClass(theObj As ManagementBaseObject) As Boolean
On Error Resume Next
		If ((Not (theObj) Is Nothing)  _
					AndAlso  (String.Compare(CType(theObj.Item("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' __DERIVATION lists the superclasses from nearest to root, so an instance of a class
			' derived from Win32_Process finds the name here even though its own __CLASS differs.
			Dim parents As Array = CType(theObj.Item("__DERIVATION"), Array)
			
			If ((Not (parents) Is Nothing)) Then 
				Dim x As Integer = 0
				
                ' Each ancestor name is compared the same case-insensitive way, and the first
                ' match ends the search.
                For x = 0 To parents.Length - 1
					If (String.Compare(CType(parents.GetValue(x),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
						Return True
					End If
				Next 
			End If
		End If
		
		Return false
	End Function

	''' <summary>
	''' Parses a DMTF string laid out as yyyymmddHHMMSS, a dot, six microsecond digits, a sign and
	''' three offset-minute digits. Fields made of asterisks keep the DateTime.MinValue component,
	''' so a missing year stays 1 and a missing month stays 1.
	''' </summary>
	Public Shared Function ToDateTime(dmtfDate As String) As System.DateTime
		Dim initializer As System.DateTime = DateTime.MinValue
		Dim year As Integer = initializer.Year
		Dim month As Integer = initializer.Month
		Dim day As Integer = initializer.Day
		Dim hour As Integer = initializer.Hour
		Dim minute As Integer = initializer.Minute
		Dim second As Integer = initializer.Second
		Dim ticks As Long = 0
		Dim dmtf As String = dmtfDate
		Dim resultDate As System.DateTime = DateTime.MinValue
		Dim tempString As String = String.Empty
		
		' Each field is parsed in order. A non-numeric field or a string too short for a Substring
		' stops the parsing there, and the fields after it keep their defaults rather than
		' throwing.
		Try 
			tempString = dmtf.Substring(0, 4)
			If (("****" <> tempString) = true) Then year = Int32.Parse(tempString)
			
			tempString = dmtf.Substring(4, 2)
			If (("**" <> tempString) = true) Then month = Int32.Parse(tempString)
			
			tempString = dmtf.Substring(6, 2)
			If (("**" <> tempString) = true) Then day = Int32.Parse(tempString)
			
			tempString = dmtf.Substring(8, 2)
			If (("**" <> tempString) = true) Then hour = Int32.Parse(tempString)
			
			tempString = dmtf.Substring(10, 2)
			If (("**" <> tempString) = true) Then minute = Int32.Parse(tempString)
			
			tempString = dmtf.Substring(12, 2)
			If (("**" <> tempString) = true) Then second = Int32.Parse(tempString)
			
			tempString = dmtf.Substring(15, 6)
			' Microseconds are turned into ticks by multiplying by TicksPerMillisecond \ 1000,
			' which is 10. For example "123456" gives 1,234,560 ticks, added after the whole
			' seconds.
			If (("******" <> tempString) = true) Then ticks = (Int64.Parse(tempString) * (TimeSpan.TicksPerMillisecond \ 1000))
		Catch e As Exception            
		End Try           
		' Milliseconds are 0 here because the sub-second part goes in separately as ticks on the
		' next line.
		resultDate = New DateTime(year, month, day, hour, minute, second, 0)
		resultDate = resultDate.AddTicks(ticks)
		' The local zone's UTC offset at the parsed moment, turned into minutes below, is compared
		' with the offset encoded in the string.
		Dim tickOffset As TimeSpan = TimeZone.CurrentTimeZone.GetUtcOffset(resultDate)
		
		Dim UTCOffset As Integer = 0
		Dim OffsetToBeAdjusted As Integer = 0
		Dim OffsetMins As Long = CType((tickOffset.Ticks / TimeSpan.TicksPerMinute),Long)
		' This Substring is outside any Try, so a string shorter than 25 characters throws here,
		' to be absorbed by the resume-on-error handler of the calling getter.
		tempString = dmtf.Substring(22, 3)
		If ((tempString <> "******") = true) Then
			' Takes the sign and three digits together, so "+060" parses as 60 and "-300" as -300.
			tempString = dmtf.Substring(21, 4)
			Try
				UTCOffset = Int32.Parse(tempString)
			Catch ex As Exception
			End Try
			' Shifts the time from the encoded zone to local time. For example, encoded +060 with
			' a local offset of +120 adds 60 minutes.
			OffsetToBeAdjusted = CType((OffsetMins - UTCOffset),Integer)
			resultDate = resultDate.AddMinutes(CType(OffsetToBeAdjusted,Double))
		End If
		Return resultDate
	End Function


''' <summary>
''' Builds a 25-character DMTF string in the form yyyymmddHHMMSS.ffffff followed by a sign and three
''' offset digits, using the local zone's offset for the given moment.
''' </summary>
Public Shared Function ToDmtfDateTime(Byval [date] As DateTime) As String
On Error Resume Next
		Dim tempString As String = String.Empty
		Dim tickOffset As TimeSpan = TimeZone.CurrentTimeZone.GetUtcOffset([date])
		Dim OffsetMins As Long = CType((tickOffset.Ticks / TimeSpan.TicksPerMinute),Long)
		' Three digits cannot hold an offset beyond 999 minutes. In that case the value is
		' converted to UTC and written with a +000 offset. The parameter is ByVal, so the caller's
		' value is unchanged.
		If ((Math.Abs(OffsetMins)) > 999) Then
			[date] = [date].ToUniversalTime
			tempString = "+000"
		Else
			' Positive or zero offsets are padded to three digits, so 60 minutes becomes "+060"
			' and 330 becomes "+330".
			If (tickOffset.Ticks >= 0) Then
				tempString = "+" + CType((tickOffset.Ticks / TimeSpan.TicksPerMinute),Long).ToString().PadLeft(3, "0"c)
			Else
				' For negative offsets the minus sign is stripped from the text and then written
				' back after padding, so -60 becomes "-060" rather than "0-60".
				Dim strTemp As String = OffsetMins.ToString
				tempString = "-" + strTemp.Substring(1, (strTemp.Length-1)).PadLeft(3, "0"c)
			End If
		End If

        Dim dmtfDateTime As String = [date].Year.ToString().PadLeft(4, "0"c)

        dmtfDateTime = dmtfDateTime + [date].Month.ToString().PadLeft(2, "0"c)

        dmtfDateTime = dmtfDateTime + [date].Day.ToString().PadLeft(2, "0"c)

        dmtfDateTime = dmtfDateTime + [date].Hour.ToString().PadLeft(2, "0"c)

        dmtfDateTime = dmtfDateTime + [date].Minute.ToString().PadLeft(2, "0"c)

        dmtfDateTime = dmtfDateTime + [date].Second.ToString().PadLeft(2, "0"c)

        dmtfDateTime = dmtfDateTime + "."
		' Ticks beyond the whole second times 1000 divided by TicksPerMillisecond gives
		' microseconds. For example half a second (5,000,000 ticks) gives 500000, written as
		' ".500000".
		Dim microsec As Long = CType((((([date].Ticks - (New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)).Ticks) * 1000) / TimeSpan.TicksPerMillisecond)),Long)
		Dim strMicrosec As String = microsec.ToString
		' Keeps the microsecond field at no more than six characters so the offset lands at the
		' positions ToDateTime reads.
		If (strMicrosec.Length > 6) Then
			strMicrosec = strMicrosec.Substring(0, 6)
		End If
		dmtfDateTime = dmtfDateTime + strMicrosec.PadLeft(6, "0"c)

		' The offset goes last, matching the index 21 onward that ToDateTime parses.
		dmtfDateTime = dmtfDateTime + tempString
		ToDmtfDateTime = dmtfDateTime
	End Function
	#end Region

    #Region "Check property existence"
    ''' <summary>
    ''' The ShouldSerializeXxx methods follow the ComponentModel naming convention, which designers
    ''' look up to decide whether a property holds a value worth showing or persisting. Each returns
    ''' True only when the matching IsXxxNull is False.
    ''' </summary>
    Private Function ShouldSerializeCreationDate() As Boolean
On Error Resume Next
        If Not IsCreationDateNull Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' ExecutionState counts as set only when WMI supplied it, not when the getter falls back to
    ''' NULL_ENUM_VALUE.
    ''' </summary>
    Private Function ShouldSerializeExecutionState() As Boolean
On Error Resume Next
        If Not IsExecutionStateNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeHandleCount() As Boolean
On Error Resume Next
        If Not IsHandleCountNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeInstallDate() As Boolean
On Error Resume Next
        If Not IsInstallDateNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeKernelModeTime() As Boolean
On Error Resume Next
        If Not IsKernelModeTimeNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeMaximumWorkingSetSize() As Boolean
On Error Resume Next
        If Not IsMaximumWorkingSetSizeNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeMinimumWorkingSetSize() As Boolean
On Error Resume Next
        If Not IsMinimumWorkingSetSizeNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeOtherOperationCount() As Boolean
On Error Resume Next
        If Not IsOtherOperationCountNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeOtherTransferCount() As Boolean
On Error Resume Next
        If Not IsOtherTransferCountNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializePageFaults() As Boolean
On Error Resume Next
        If Not IsPageFaultsNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializePageFileUsage() As Boolean
On Error Resume Next
        If Not IsPageFileUsageNull Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Needed because ParentProcessId reports 0 both for a real value and for an absent one.
    ''' </summary>
    Private Function ShouldSerializeParentProcessId() As Boolean
On Error Resume Next
        If Not IsParentProcessIdNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializePeakPageFileUsage() As Boolean
On Error Resume Next
        If Not IsPeakPageFileUsageNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializePeakVirtualSize() As Boolean
On Error Resume Next
        If Not IsPeakVirtualSizeNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializePeakWorkingSetSize() As Boolean
On Error Resume Next
        If Not IsPeakWorkingSetSizeNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializePriority() As Boolean
On Error Resume Next
        If Not IsPriorityNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializePrivatePageCount() As Boolean
On Error Resume Next
        If Not IsPrivatePageCountNull Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Same presence rule for the ProcessId value.
    ''' </summary>
    Private Function ShouldSerializeProcessId() As Boolean
On Error Resume Next
        If Not IsProcessIdNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeQuotaNonPagedPoolUsage() As Boolean
On Error Resume Next
        If Not IsQuotaNonPagedPoolUsageNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeQuotaPagedPoolUsage() As Boolean
On Error Resume Next
        If Not IsQuotaPagedPoolUsageNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeQuotaPeakNonPagedPoolUsage() As Boolean
On Error Resume Next
        If Not IsQuotaPeakNonPagedPoolUsageNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeQuotaPeakPagedPoolUsage() As Boolean
On Error Resume Next
        If Not IsQuotaPeakPagedPoolUsageNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeReadOperationCount() As Boolean
On Error Resume Next
        If Not IsReadOperationCountNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeReadTransferCount() As Boolean
On Error Resume Next
        If Not IsReadTransferCountNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeSessionId() As Boolean
On Error Resume Next
        If Not IsSessionIdNull Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' TerminationDate is often absent for live processes, so this returns False and the designer
    ''' treats the MinValue fallback as unset.
    ''' </summary>
    Private Function ShouldSerializeTerminationDate() As Boolean
On Error Resume Next
        If Not IsTerminationDateNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeThreadCount() As Boolean
On Error Resume Next
        If Not IsThreadCountNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeUserModeTime() As Boolean
On Error Resume Next
        If Not IsUserModeTimeNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeVirtualSize() As Boolean
On Error Resume Next
        If Not IsVirtualSizeNull Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeWorkingSetSize() As Boolean
On Error Resume Next
        If Not IsWorkingSetSizeNull Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeWriteOperationCount() As Boolean
On Error Resume Next
        If Not IsWriteOperationCountNull Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Last of the presence hooks; keep one per nullable property in line with the IsXxxNull set
    ''' when adding properties.
    ''' </summary>
    Private Function ShouldSerializeWriteTransferCount() As Boolean
On Error Resume Next
        If Not IsWriteTransferCountNull Then
            Return True
        End If
        Return False
    End Function

    #End Region

	
	#Region "ManagementObject management methods"

	''' <summary>
	''' Writes the bound object back to WMI with Put; in embedded mode nothing is written. Errors
	''' are resumed, so a failed Put is not reported to the caller.
	''' </summary>
	<Browsable(True)> _
	Public Sub CommitObject()
On Error Resume Next
		If (isEmbedded = False) Then PrivateLateBoundObject.Put()
	End Sub
	
	''' <summary>
	''' Same as the overload above but passes caller-chosen PutOptions to Put.
	''' </summary>
	<Browsable(True)> _
	Public Sub CommitObject(putOptions As System.Management.PutOptions)
On Error Resume Next
		If (isEmbedded = False) Then PrivateLateBoundObject.Put(putOptions)
	End Sub

	''' <summary>
	''' Resets the two flags before any binding. Every constructor calls it, directly or through
	''' InitializeObject, before assigning objects.
	''' </summary>
	Private Sub Initialize()
On Error Resume Next
          AutoCommitProp = True
          isEmbedded = False
    End Sub

    ''' <summary>
    ''' The handle is inserted as-is between double quotes after the class name and ".Handle=", with
    ''' nothing escaped.
    ''' </summary>
    Private Shared Function ConstructPath(keyHandle As String) As String
On Error Resume Next
		Dim strPath As String = "ROOT\CIMV2:Win32_Process"
		strPath = String.Concat(strPath, String.Concat(".Handle=", String.Concat("""", String.Concat(keyHandle, """"))))
		Return strPath
	End Function
		
	''' <summary>
	''' Checks the class name before binding, then creates the ManagementObject and points curObj
	''' and the system-property view at it.
	''' </summary>
	Private Sub InitializeObject(mgmtScope As ManagementScope, path As ManagementPath, getOptions As ObjectGetOptions)
        Initialize()
		If ((Not (path) Is Nothing)) Then
			' The check runs only when a path is given; a Nothing path skips it and binds an
			' unbound object.
			If (CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
				Throw New ArgumentException("Class name does not match.")
			End If
		End If
' The resume handler starts only after the check, so the ArgumentException above reaches the
' calling constructor, while failures in the binding lines that follow are absorbed.
On Error Resume Next
		PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
	End Sub
	#End Region
	
	#Region "GetInstances() method"
	''' <summary>
	''' Returns every Win32_Process instance in the default or static scope with all properties.
	''' </summary>
	Public Overloads Shared Function GetInstances() As ProcessCollection
On Error Resume Next
        Return GetInstances(Nothing, Nothing, Nothing)
    End Function
	
	''' <summary>
	''' The condition is the WHERE clause text for the query, for example "Name = 'x.exe'", without
	''' the WHERE keyword.
	''' </summary>
	Public Overloads Shared Function GetInstances(condition As String) As ProcessCollection
On Error Resume Next
		Return GetInstances(Nothing, condition, Nothing)
    End Function
	
	''' <summary>
	''' Limits the returned properties to the given names; getters for other properties then see
	''' absent values and report defaults.
	''' </summary>
	Public Overloads Shared Function GetInstances(selectedProperties() As String) As ProcessCollection
On Error Resume Next
		Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
	
	Public Overloads Shared Function GetInstances(condition As String, selectedProperties() As String) As ProcessCollection
On Error Resume Next
		Return GetInstances(Nothing, condition, selectedProperties)
    End Function
	
	''' <summary>
	''' Enumerates the class directly rather than running a query, so no condition or property list
	''' applies.
	''' </summary>
	Public Overloads Shared Function GetInstances(mgmtScope As ManagementScope, enumOptions As EnumerationOptions) As ProcessCollection
        On Error Resume Next
        ' Scope precedence: argument, then StaticScope, then a fresh scope on root\CIMV2.
        If ((mgmtScope Is Nothing)) Then
            If ((statMgmtScope Is Nothing)) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CIMV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As ManagementPath = New ManagementPath()
        pathObj.ClassName = "Win32_Process"
        pathObj.NamespacePath = "root\CIMV2"
        ' The class object is used only to enumerate instances here; it is not kept.
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
        If ((enumOptions Is Nothing)) Then
            enumOptions = New EnumerationOptions()
            ' EnsureLocatable asks WMI to return objects with full paths, so each wrapped Process
            ' can later Put, Delete or invoke methods.
            enumOptions.EnsureLocatable = True
        End If
        ' ProcessCollection wraps each raw object as a Process only when it is enumerated or
        ' copied.
        Return New ProcessCollection(clsObject.GetInstances(enumOptions))
    End Function
	
	Public Overloads Shared Function GetInstances(mgmtScope As ManagementScope, condition As String) As ProcessCollection
On Error Resume Next
		Return GetInstances(mgmtScope, condition, Nothing)
    End Function
	
	Public Overloads Shared Function GetInstances(mgmtScope As ManagementScope, selectedProperties() As String) As ProcessCollection
On Error Resume Next
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
	
	''' <summary>
	''' Same scope precedence as the enumeration overload, but runs a SelectQuery so condition and
	''' property list take effect. Nothing for either means no filter and all properties.
	''' </summary>
	Public Overloads Shared Function GetInstances(mgmtScope As ManagementScope, condition As String, selectedProperties() As String) As ProcessCollection
On Error Resume Next
		If ((mgmtScope Is Nothing)) Then
			If ((statMgmtScope Is Nothing)) Then
				mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CIMV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' SelectQuery builds the WQL text from the class, condition and property list.
		Dim objectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_Process", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions()
        ' Locatable results here serve the same purpose as in the enumeration overload.
        enumOptions.EnsureLocatable = True
        objectSearcher.Options = enumOptions
		Return New ProcessCollection(objectSearcher.Get)
    End Function

    #End Region
	
	#Region "CreateInstance() method" 
	''' <summary>
	''' Creates a new, unsaved Win32_Process instance from the class definition and wraps it as a
	''' normal bound instance; nothing exists in WMI until CommitObject runs Put.
	''' </summary>
	<Browsable(True)> _
	Public Overloads Shared Function CreateInstance() As Process
On Error Resume Next
        Dim mgmtScope As ManagementScope = Nothing
        Dim pathOne As ManagementPath
		' Uses StaticScope when set, otherwise a new scope on the class's namespace.
		If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
		pathOne = New ManagementPath(CreatedClassName)
        Dim clsObject As ManagementClass
		clsObject = New ManagementClass(mgmtScope, pathOne, Nothing)
        ' CreateInstance returns a ManagementObject, so the ManagementObject constructor runs and
        ' the wrapper is not embedded.
        Return New Process(clsObject.CreateInstance())
    End Function

		#End Region
		
	#Region "Delete() method" 
	''' <summary>
	''' Deletes the bound instance in WMI. For an embedded or unbound instance the call fails on
	''' Nothing and the error is resumed, so nothing happens.
	''' </summary>
	<Browsable(True)> _
	Public Overloads Sub Delete()
On Error Resume Next
		PrivateLateBoundObject.Delete
	End Sub
	#End Region
	
	#Region "AttachDebugger method for class Win32_Process"

	''' <summary>
	''' Invokes the no-argument AttachDebugger method and returns its ReturnValue. It leaves
	''' EnablePrivileges unchanged, unlike the other wrappers, and returns 0 in embedded mode.
	''' </summary>
	Public Function AttachDebugger() As UInt32
On Error Resume Next
		
        If (isEmbedded = False) Then
			
            Dim inParams As System.Management.ManagementBaseObject = Nothing
			
			' Execute the method and obtain the return values.
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("AttachDebugger", inParams, Nothing)
			
			' The ReturnValue is the WMI status code; 0 from this wrapper can also mean embedded
			' mode or a resumed failure.
			Return CType(outParams.Properties("ReturnValue").Value, UInt32)
        Else
			Return CType(0, UInt32)
        End If
    End Function

	#End Region
		
	#Region "Create method for class Win32_Process"

	''' <summary>
	''' Starts a process through the class-level Create method and returns WMI's status code,
	''' reporting the new ID through ProcessId. ProcessStartupInformation may be Nothing or a
	''' Win32_ProcessStartup object supplied by the caller.
	''' </summary>
	Public Shared Function [Create](CommandLine As String,  _
			CurrentDirectory As String,  _
			ProcessStartupInformation As System.Management.ManagementBaseObject, _
			ByRef ProcessId As UInt32) As UInt32
On Error Resume Next
		
        Dim bCreateObj As Boolean = True
        If (bCreateObj = True) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
			Dim pathTemp As ManagementPath = New ManagementPath(CreatedClassName)
			' Uses StaticScope as it stands rather than falling back to a new scope as the query
			' methods do, so setting StaticScope redirects Create to that scope.
			Dim classTemp As ManagementClass = New ManagementClass(statMgmtScope, pathTemp, Nothing)
			
			' The current privilege setting is saved so it can be put back after the call;
			' privileges are switched on for the invocation.
			Dim enablePrivileges As Boolean = classTemp.Scope.Options.EnablePrivileges
			classTemp.Scope.Options.EnablePrivileges = True
			
			' GetMethodParameters returns the input-parameter object for Create, whose named slots
			' are filled below.
			inParams = classTemp.GetMethodParameters("Create")
			
			inParams("CommandLine") = CommandLine
			
			inParams("CurrentDirectory") = CurrentDirectory
			
			inParams("ProcessStartupInformation") = ProcessStartupInformation
			
			' Execute the method and obtain the return values.
            Err.Clear()
            ' Err is cleared just before the call so that the captured exception afterwards
            ' belongs to this invocation alone.
            Dim outParams As System.Management.ManagementBaseObject = classTemp.InvokeMethod("Create", inParams, Nothing)
            Dim invokeError As Exception = Err.GetException()
			
			' If the invocation failed, outParams is Nothing, this line's error is resumed and
			' ProcessId keeps the caller's value.
			ProcessId = CType(outParams.Properties("ProcessId").Value, UInt32)
			
			' Restore original system setting for EnablePrivileges property
            classTemp.Scope.Options.EnablePrivileges = enablePrivileges
            ' Privileges are restored first, then the captured invocation error is rethrown. On
            ' Error GoTo 0 is needed so the Throw leaves the function instead of being resumed.
            If (Not (invokeError) Is Nothing) Then
                On Error GoTo 0
                Throw invokeError
            End If
			
			Return CType(outParams.Properties("ReturnValue").Value, UInt32)
            
        Else				
			' Set the ProcessId parameter to 0
			ProcessId = CType(0, UInt32)
			
			Return CType(0, UInt32)
        End If        
    End Function

	''' <summary>
	''' Invokes GetOwner and returns its status, passing the owner's domain and user name back by
	''' reference. In embedded mode both are set to Nothing and 0 is returned.
	''' </summary>
	Public Function GetOwner(ByRef Domain As String, ByRef User As String) As UInt32
On Error Resume Next
		
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            ' Saves the privilege setting of the bound object's scope so it can be restored once
            ' the call completes.
            Dim enablePrivileges As Boolean = PrivateLateBoundObject.Scope.Options.EnablePrivileges
            PrivateLateBoundObject.Scope.Options.EnablePrivileges = True
			
			' Execute the method and obtain the return values.
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("GetOwner", inParams, Nothing)
			
			' Convert.ToString turns a Nothing value into an empty string rather than Nothing. If
			' the invocation failed, these lines are resumed past and the ByRef arguments keep the
			' caller's values.
			Domain = System.Convert.ToString(outParams.Properties("Domain").Value)
			
			User = System.Convert.ToString(outParams.Properties("User").Value)
			
			' Restore original system setting for EnablePrivileges property
			PrivateLateBoundObject.Scope.Options.EnablePrivileges = enablePrivileges
			
			' On a failed invocation this Return also errors, and the resumed function returns 0.
			Return CType(outParams.Properties("ReturnValue").Value, UInt32)
        Else
			Domain = Nothing
			
			User = Nothing
			
			Return CType(0, UInt32)
        End If
    End Function

	''' <summary>
	''' Same shape as GetOwner but reports the owner's security identifier string through Sid.
	''' Embedded mode sets Sid to Nothing and returns 0.
	''' </summary>
	Public Function GetOwnerSid(ByRef Sid As String) As UInt32
On Error Resume Next
		
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim enablePrivileges As Boolean = PrivateLateBoundObject.Scope.Options.EnablePrivileges
            PrivateLateBoundObject.Scope.Options.EnablePrivileges = True
			
			' Execute the method and obtain the return values.
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("GetOwnerSid", inParams, Nothing)
			
			Sid = System.Convert.ToString(outParams.Properties("Sid").Value)
			
			' Restore original system setting for EnablePrivileges property
			PrivateLateBoundObject.Scope.Options.EnablePrivileges = enablePrivileges
			
			Return CType(outParams.Properties("ReturnValue").Value, UInt32)
        Else
			Sid = Nothing
			
			Return CType(0, UInt32)
        End If
    End Function

	''' <summary>
	''' Invokes SetPriority with the given value and returns WMI's status. The Priority property of
	''' this wrapper does not change until the object is fetched again.
	''' </summary>
	Public Function SetPriority(Priority As Integer) As UInt32
On Error Resume Next
		
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim enablePrivileges As Boolean = PrivateLateBoundObject.Scope.Options.EnablePrivileges
            PrivateLateBoundObject.Scope.Options.EnablePrivileges = True
			
			' Input parameters come from the bound object's method signature before the value is
			' assigned.
			inParams = PrivateLateBoundObject.GetMethodParameters("SetPriority")
			
			inParams("Priority") = Priority
			
			' Execute the method and obtain the return values.
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetPriority", inParams, Nothing)
			
			' Restore original system setting for EnablePrivileges property
			PrivateLateBoundObject.Scope.Options.EnablePrivileges = enablePrivileges
			
			Return CType(outParams.Properties("ReturnValue").Value, UInt32)
        Else
			Return CType(0, UInt32)
        End If
    End Function

	''' <summary>
	''' Invokes Terminate on the bound process with the given reason code and returns WMI's status.
	''' Privileges are enabled for the call and restored afterwards; embedded mode returns 0 without
	''' calling.
	''' </summary>
	Public Function Terminate(Reason As UInt32) As UInt32
On Error Resume Next
		
        If (isEmbedded = False) Then
			
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim enablePrivileges As Boolean = PrivateLateBoundObject.Scope.Options.EnablePrivileges
            PrivateLateBoundObject.Scope.Options.EnablePrivileges = True
			
			inParams = PrivateLateBoundObject.GetMethodParameters("Terminate")
			
			inParams("Reason") = Reason
			
			' Execute the method and obtain the return values.
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Terminate", inParams, Nothing)
			
			' Restore original system setting for EnablePrivileges property
			PrivateLateBoundObject.Scope.Options.EnablePrivileges = enablePrivileges
			
			Return CType(outParams.Properties("ReturnValue").Value, UInt32)
        Else
			Return CType(0, UInt32)
        End If
    End Function
	#End Region
	
	#Region "Type Converters for property of ValueType"

    ''' <summary>
    ''' Passes every conversion question to the converter of the property's own type, so value-type
    ''' properties behave in a property grid as their plain types do. ConvertTo is not overridden,
    ''' so conversions to a destination type use the base TypeConverter behaviour.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        ''' <summary>
        ''' ComponentModel supplies the property's type when a converter has a constructor taking a
        ''' Type. The matching standard converter is looked up once here and kept.
        ''' </summary>
        Public Sub New(ByVal inBaseType As Type)
            MyBase.New()
On Error Resume Next
            baseConverter = TypeDescriptor.GetConverter(inBaseType)
            baseType = inBaseType
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
On Error Resume Next
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
On Error Resume Next
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        ''' <summary>
        ''' Conversions from text are delegated, so a grid edit of an unsigned value follows the
        ''' standard converter's parsing rules.
        ''' </summary>
        Public Overloads Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
On Error Resume Next
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overloads Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
On Error Resume Next
            Return baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
On Error Resume Next
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function


        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
On Error Resume Next
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
On Error Resume Next
            Return baseConverter.GetPropertiesSupported(context)
        End Function

        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
On Error Resume Next
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
On Error Resume Next
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
On Error Resume Next
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        ''' <summary>
        ''' The delegate every override calls. If the lookup in the constructor failed, the calls
        ''' error and the resumed handlers return defaults.
        ''' </summary>
        Private baseConverter As TypeConverter
        Private baseType As Type
    End Class
	#End Region
	
    #Region "ManagementSystemProperties nested class"
	''' <summary>
	''' Exposes WMI system properties (__CLASS, __PATH and the like) of one object as named
	''' properties. ExpandableObjectConverter lets a property grid show them as a nested group.
	''' </summary>
	<TypeConverterAttribute(GetType(ExpandableObjectConverter))> _
	Public Class ManagementSystemProperties
        ''' <summary>
        ''' Stores the given object, which may be a bound ManagementObject or an embedded base
        ''' object; the getters below read from it by name.
        ''' </summary>
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
On Error Resume Next
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
On Error Resume Next
                Return CType(PrivateLateBoundObject.Item("__GENUS"), Integer)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
On Error Resume Next
                Return CType(PrivateLateBoundObject.Item("__CLASS"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
On Error Resume Next
                Return CType(PrivateLateBoundObject.Item("__SUPERCLASS"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
On Error Resume Next
                Return CType(PrivateLateBoundObject.Item("__DYNASTY"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
On Error Resume Next
                Return CType(PrivateLateBoundObject.Item("__RELPATH"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
On Error Resume Next
                Return CType(PrivateLateBoundObject.Item("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        ''' <summary>
        ''' __DERIVATION is an array of strings, cast straight to String(); it is the same list
        ''' CheckIfProperClass searches for the expected class.
        ''' </summary>
        <Browsable(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
On Error Resume Next
                Return CType(PrivateLateBoundObject.Item("__DERIVATION"), String())
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property SERVER() As String
            Get
On Error Resume Next
                Return CType(PrivateLateBoundObject.Item("__SERVER"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
On Error Resume Next
                Return CType(PrivateLateBoundObject.Item("__NAMESPACE"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property PATH() As String
            Get
On Error Resume Next
                Return CType(PrivateLateBoundObject.Item("__PATH"), String)
            End Get
        End Property

        ''' <summary>
        ''' Its own field, separate from the outer class's field of the same name.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
    End Class
    #End Region

    #Region "ProcessCollection class"
    ''' <summary>
    ''' Exposes a ManagementObjectCollection as an ICollection of Process wrappers. Raw management
    ''' objects are wrapped only when they are copied out or enumerated.
    ''' </summary>
    Public Class ProcessCollection
        Implements ICollection
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
On Error Resume Next
            privColObj = objCollection
        End Sub

        <Browsable(False)> _
        Public Overridable ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
On Error Resume Next
                Return privColObj.Count
            End Get
        End Property

        <Browsable(False)> _
        Public Overridable ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
On Error Resume Next
                Return privColObj.IsSynchronized
            End Get
        End Property

        <Browsable(False)> _
        Public Overridable ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
On Error Resume Next
                ' Returns this wrapper rather than the inner collection's root, so locking on it
                ' does not lock the underlying collection.
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' Copies the raw objects first, then replaces each slot in place with a Process built from
        ''' it. For example index 2 and a count of 3 rewrites slots 2, 3 and 4.
        ''' </summary>
        Public Overridable Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
On Error Resume Next
            privColObj.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To index + privColObj.Count - 1
                array.SetValue(New Process(CType(array.GetValue(nCtr), ManagementObject)), nCtr)
            Next nCtr
        End Sub

        ''' <summary>
        ''' Wraps the inner enumerator so each item comes out as a Process.
        ''' </summary>
        Public Overridable Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
On Error Resume Next
            Return New ProcessEnumerator(privColObj.GetEnumerator)
        End Function

        ''' <summary>
        ''' Adapts the ManagementObjectEnumerator so that Current yields Process wrappers; MoveNext
        ''' and Reset are forwarded unchanged.
        ''' </summary>
        Public Class ProcessEnumerator
            Implements System.Collections.IEnumerator
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
On Error Resume Next
                privObjEnum = objEnum
            End Sub

            ''' <summary>
            ''' A new Process is built on every read, so two reads of Current return different
            ''' wrappers around the same ManagementObject.
            ''' </summary>
            Public Overridable ReadOnly Property Current() As System.Object Implements System.Collections.IEnumerator.Current
                Get
On Error Resume Next
                    Return New Process(CType(privObjEnum.Current, ManagementObject))
                End Get
            End Property

            Public Overridable Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
On Error Resume Next
                Return privObjEnum.MoveNext
            End Function

            Public Overridable Sub Reset() Implements System.Collections.IEnumerator.Reset
On Error Resume Next
                privObjEnum.Reset()
            End Sub

            Private privObjEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
        End Class

        ''' <summary>
        ''' The wrapped query or enumeration result that Count, CopyTo and GetEnumerator all forward
        ''' to.
        ''' </summary>
        Private privColObj As System.Management.ManagementObjectCollection
    End Class
    #End Region	

End Class
End Namespace
