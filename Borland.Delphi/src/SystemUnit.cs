/*
 * Defines the attribute types and base classes that carry runtime type information for this
 * library: unit names, type aliases, method flags, class helpers and message handlers. Every class
 * has a static constructor that forces the static constructor of `Borland.Delphi.Units.System` to
 * run, so that unit is set up before any of these types is used. Each class also nests a
 * `MetaClass` derived from `_TClass`. That `MetaClass` records the outer type's handle, keeps one
 * shared `Instance`, and builds outer objects through virtual `Create` overloads that match the
 * outer constructors. `TMethodMap` uses reflection to map `MessageMethodAttribute` IDs to
 * one-parameter instance methods and to find a `DefaultHandler` fallback. The object-style classes
 * pass `Free`, `ClassName`, `Dispatch` and similar calls straight to `TObjectHelper`.
 */
using System;
using System.Collections;
using System.Windows.Forms;
using System.ComponentModel;
using TXTextControl;

namespace Borland.Delphi
{
	/// <summary>
	/// Attribute that stores one `Type` as an alias. It may be placed on properties, fields,
	/// parameters and return values, and in this file it marks `ClassType` and `ClassParent`
	/// returns as `_TClass`.
	/// </summary>
	[TUnitName("Borland.Delphi.System")]
	[System.AttributeUsage(AttributeTargets.Property | AttributeTargets.Field | AttributeTargets.Parameter | AttributeTargets.ReturnValue)]
	public class TAliasTypeAttribute : Attribute
	{
		/// <summary>
		/// Set only by the constructor and read-only afterwards, so the alias cannot change once
		/// the attribute exists.
		/// </summary>
		private Type FAliasType;
		public TAliasTypeAttribute(Type AAliasType)
		{
			FAliasType = AAliasType;
		}
		[System.ComponentModel.Browsable(false)]
		public Type AliasType
		{
			get
			{
				return FAliasType;
			}
		}
		/// <summary>
		/// `RunClassConstructor` runs a type's static constructor only if it has not run yet, so
		/// repeating this call in every class here costs nothing after the first time.
		/// </summary>
		static TAliasTypeAttribute()
		{
			System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(Borland.Delphi.Units.System).TypeHandle);
		}
		/// <summary>
		/// Class-reference object for the outer type. The nested `MetaClass` in every other class
		/// in this file follows this same pattern.
		/// </summary>
		[System.CLSCompliant(false), System.Runtime.InteropServices.ComVisible(false)]
		public class MetaClass : _TClass
		{
			/// <summary>
			/// Shared singleton, created in the static constructor below. Code reaches the class
			/// reference through this field rather than by calling `new MetaClass()` again.
			/// </summary>
			public static TAliasTypeAttribute.MetaClass Instance;
			public MetaClass()
			{
				// `FInstanceTypeHandle` is inherited from `_TClass` and ties this class reference
				// to the type it describes. Reading `TypeHandle` does not by itself run the outer
				// type's static constructor.
				FInstanceTypeHandle = typeof(TAliasTypeAttribute).TypeHandle;
			}
			static MetaClass()
			{
				Instance = new TAliasTypeAttribute.MetaClass();
				// The singleton is assigned first. Then the outer class's static constructor is
				// forced to run, which in turn forces `Units.System`, so touching `Instance` sets
				// up the whole chain.
				System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(TAliasTypeAttribute).TypeHandle);
			}
			/// <summary>
			/// Has the same parameters as the outer constructor but returns `object`, so code
			/// holding only a class reference can build instances. Being virtual, it can be
			/// overridden by derived class references.
			/// </summary>
			public virtual object Create(Type AAliasType)
			{
				return new TAliasTypeAttribute(AAliasType);
			}
		}
	}

}

namespace Borland.Delphi
{
	/// <summary>
	/// Plain object base whose instance and class-level methods all pass straight to
	/// `TObjectHelper` with `this` or the class reference.
	/// </summary>
	[TUnitName("Borland.Delphi.System")]
	public class TAliasTypeBase
	{
		public void Free()
		{
			// What freeing means is decided entirely by `TObjectHelper.Free`, because this type
			// holds no state of its own.
			TObjectHelper.Free(this);
		}
		public _TClass ClassType()
		{
			return TObjectHelper.ClassType(this);
		}
		/// <summary>
		/// Class-level methods like this one are static and take the `MetaClass` reference as an
		/// explicit `Self`. They are marked `TMethod(4u)` and can be called without an instance.
		/// </summary>
		[TMethod(4u)]
		public static string ClassName(TAliasTypeBase.MetaClass Self)
		{
			return TObjectHelper.ClassName(Self);
		}
		[TMethod(4u)]
		public static bool ClassNameIs(TAliasTypeBase.MetaClass Self, [System.Runtime.InteropServices.In] string Name)
		{
			return TObjectHelper.ClassNameIs(Self, Name);
		}
		[TMethod(4u)]
		public static _TClass ClassParent(TAliasTypeBase.MetaClass Self)
		{
			return TObjectHelper.ClassParent(Self);
		}
		[TMethod(4u)]
		public static Type ClassInfo(TAliasTypeBase.MetaClass Self)
		{
			return TObjectHelper.ClassInfo(Self);
		}
		[TMethod(4u)]
		public static bool InheritsFrom(TAliasTypeBase.MetaClass Self, _TClass AClass)
		{
			return TObjectHelper.InheritsFrom(Self, AClass);
		}
		[TMethod(4u)]
		public static System.Reflection.MemberInfo MethodAddress(TAliasTypeBase.MetaClass Self, [System.Runtime.InteropServices.In] string AName)
		{
			return TObjectHelper.MethodAddress(Self, AName);
		}
		[TMethod(4u)]
		public static string MethodName(TAliasTypeBase.MetaClass Self, System.Reflection.MemberInfo ACode)
		{
			return TObjectHelper.MethodName(Self, ACode);
		}
		public object FieldAddress([System.Runtime.InteropServices.In] string AName)
		{
			return TObjectHelper.FieldAddress(this, AName);
		}
		/// <summary>
		/// `Message` is passed by `ref` so the helper's handler can replace the message object seen
		/// by the caller.
		/// </summary>
		public void Dispatch(ref object Message)
		{
			TObjectHelper.Dispatch(this, ref Message);
		}
		static TAliasTypeBase()
		{
			System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(Borland.Delphi.Units.System).TypeHandle);
		}
		[System.CLSCompliant(false), System.Runtime.InteropServices.ComVisible(false)]
		public class MetaClass : _TClass
		{
			public static TAliasTypeBase.MetaClass Instance;
			public MetaClass()
			{
				FInstanceTypeHandle = typeof(TAliasTypeBase).TypeHandle;
			}
			static MetaClass()
			{
				Instance = new TAliasTypeBase.MetaClass();
				System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(TAliasTypeBase).TypeHandle);
			}
			public virtual object Create()
			{
				return new TAliasTypeBase();
			}
		}
	}

}

namespace Borland.Delphi
{
	/// <summary>
	/// Attribute for classes that pairs the type being helped with an optional interface type.
	/// </summary>
	[TUnitName("Borland.Delphi.System")]
	[System.AttributeUsage(System.AttributeTargets.Class)]
	public class TClassHelperAttribute : Attribute
	{
		private Type FHelperFor;
		private Type FHelperIntf;
		/// <summary>
		/// The one-argument form sets `HelperIntf` to null, so readers must treat null as meaning
		/// no interface was given.
		/// </summary>
		public TClassHelperAttribute(Type AHelperFor)
		{
			FHelperFor = AHelperFor;
			FHelperIntf = null;
		}
		public TClassHelperAttribute(Type AHelperFor, Type AHelperIntf)
		{
			FHelperFor = AHelperFor;
			FHelperIntf = AHelperIntf;
		}
		[System.ComponentModel.Browsable(false)]
		public Type HelperFor
		{
			get
			{
				return FHelperFor;
			}
		}
		[System.ComponentModel.Browsable(false)]
		public Type HelperIntf
		{
			get
			{
				return FHelperIntf;
			}
		}
		static TClassHelperAttribute()
		{
			System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(Borland.Delphi.Units.System).TypeHandle);
		}
		[System.CLSCompliant(false), System.Runtime.InteropServices.ComVisible(false)]
		public class MetaClass : _TClass
		{
			public static TClassHelperAttribute.MetaClass Instance;
			public MetaClass()
			{
				FInstanceTypeHandle = typeof(TClassHelperAttribute).TypeHandle;
			}
			static MetaClass()
			{
				Instance = new TClassHelperAttribute.MetaClass();
				System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(TClassHelperAttribute).TypeHandle);
			}
			public virtual object Create(Type AHelperFor)
			{
				return new TClassHelperAttribute(AHelperFor);
			}
			public virtual object Create(Type AHelperFor, Type AHelperIntf)
			{
				return new TClassHelperAttribute(AHelperFor, AHelperIntf);
			}
		}
	}

}

namespace Borland.Delphi
{
	[TUnitName("Borland.Delphi.System")]
	public class TClassHelperBase
	{
		/// <summary>
		/// Public and never assigned by the code in this class; the object that creates a helper is
		/// responsible for filling it.
		/// </summary>
		public object FInstance;
		static TClassHelperBase()
		{
			System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(Borland.Delphi.Units.System).TypeHandle);
		}
		[System.CLSCompliant(false), System.Runtime.InteropServices.ComVisible(false)]
		public class MetaClass : _TClass
		{
			public static TClassHelperBase.MetaClass Instance;
			public MetaClass()
			{
				FInstanceTypeHandle = typeof(TClassHelperBase).TypeHandle;
			}
			static MetaClass()
			{
				Instance = new TClassHelperBase.MetaClass();
				System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(TClassHelperBase).TypeHandle);
			}
			public virtual object Create()
			{
				return new TClassHelperBase();
			}
		}
	}

}

namespace Borland.Delphi
{
	/// <summary>
	/// Attribute for methods and constructors that carries one unsigned flag value. The static
	/// class-level methods in this file are tagged with `4u`.
	/// </summary>
	[TUnitName("Borland.Delphi.System")]
	[System.AttributeUsage(AttributeTargets.Constructor | AttributeTargets.Method)]
	public class TMethodAttribute : Attribute
	{
		private uint FValue;
		public TMethodAttribute(uint AValue)
		{
			FValue = AValue;
		}
		[System.ComponentModel.Browsable(false)]
		public uint Value
		{
			get
			{
				return FValue;
			}
		}
		static TMethodAttribute()
		{
			System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(Borland.Delphi.Units.System).TypeHandle);
		}
		[System.CLSCompliant(false), System.Runtime.InteropServices.ComVisible(false)]
		public class MetaClass : _TClass
		{
			public static TMethodAttribute.MetaClass Instance;
			public MetaClass()
			{
				FInstanceTypeHandle = typeof(TMethodAttribute).TypeHandle;
			}
			static MetaClass()
			{
				Instance = new TMethodAttribute.MetaClass();
				System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(TMethodAttribute).TypeHandle);
			}
			public virtual object Create(uint AValue)
			{
				return new TMethodAttribute(AValue);
			}
		}
	}

}

namespace Borland.Delphi
{
	/// <summary>
	/// Message dispatch table for one class, built by reflection once in the constructor and
	/// read-only after that.
	/// </summary>
	[TUnitName("Borland.Delphi.System")]
	internal class TMethodMap
	{
		/// <summary>
		/// Maps a boxed `int` message ID to its `MethodInfo`. `Hashtable` compares boxed ints by
		/// value, so an `int` index from the indexer finds the entry.
		/// </summary>
		internal Hashtable FMethods;
		/// <summary>
		/// Fallback handler, or null when the class declares no suitable public `DefaultHandler`.
		/// </summary>
		internal System.Reflection.MethodInfo FDefault;
		/// <summary>
		/// A missing ID makes the `Hashtable` indexer return null, and the cast leaves it null, so
		/// callers get null rather than an exception. For example, if only ID 5 is mapped,
		/// `GetItems(7)` returns null.
		/// </summary>
		internal System.Reflection.MethodInfo GetItems(int Index)
		{
			return (System.Reflection.MethodInfo)FMethods[Index];
		}
		public TMethodMap(Type ClassType)
		{
			FMethods = new Hashtable();
			// `DeclaredOnly` limits the scan to methods declared by this exact type, so handlers
			// in base classes are not in this map. `NonPublic` lets private handler methods be
			// found.
			System.Reflection.MethodInfo[] Methods = ClassType.GetMethods(System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.DeclaredOnly);
			if (Methods != null)
			{
				foreach (System.Reflection.MethodInfo Method in Methods)
				{
					object[] Attributes = Method.GetCustomAttributes(typeof(MessageMethodAttribute), false);
					// Methods without the attribute are skipped. The attribute is not searched on
					// inherited declarations because `inherit` is false.
					if (Attributes == null || Attributes.Length == 0)
						continue;
					System.Reflection.ParameterInfo[] Params = Method.GetParameters();
					// A handler must take exactly one parameter, the message. A method tagged with
					// an ID but with zero or two parameters is left out without any error.
					if (Params == null || Params.Length != 1)
						continue;
					// If two methods declare the same ID, the one visited later overwrites the
					// earlier one. Which one wins therefore depends on the order in which
					// `GetMethods` returns methods.
					foreach (object Attr in Attributes)
						FMethods[((MessageMethodAttribute)Attr).ID] = Method;
				}
			}
			// Unlike the message scan, this lookup is public-only. `GetMethod` by name throws
			// `AmbiguousMatchException` if the class declares more than one public
			// `DefaultHandler` overload.
			FDefault = ClassType.GetMethod("DefaultHandler", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.DeclaredOnly);
			if (FDefault != null)
			{
				System.Reflection.ParameterInfo[] DefaultParams = FDefault.GetParameters();
				// A `DefaultHandler` that does not have exactly one parameter is rejected, so
				// `Default` is either null or callable with a single message argument.
				if ((DefaultParams != null ? DefaultParams.Length : 0) != 1)
				{
					FDefault = null;
				}
			}
		}
		/// <summary>
		/// `IndexerName("Items")` gives the indexer that name in metadata. Lookup goes through
		/// `GetItems`, so unknown IDs yield null.
		/// </summary>
		[System.ComponentModel.Browsable(false), System.Runtime.CompilerServices.IndexerName("Items")]
		public System.Reflection.MethodInfo this[int Index]
		{
			get
			{
				return GetItems(Index);
			}
		}
		[System.ComponentModel.Browsable(false)]
		public System.Reflection.MethodInfo Default
		{
			get
			{
				return FDefault;
			}
		}
		public void Free()
		{
			TObjectHelper.Free(this);
		}
		/// <summary>
		/// The return is tagged with the alias attribute declared above so the alias type can be
		/// found through the return value's metadata.
		/// </summary>
		[return: TAliasType(typeof(_TClass))]
		public _TClass ClassType()
		{
			return TObjectHelper.ClassType(this);
		}
		[TMethod(4u)]
		public static string ClassName(TMethodMap.MetaClass Self)
		{
			return TObjectHelper.ClassName(Self);
		}
		[TMethod(4u)]
		public static bool ClassNameIs(TMethodMap.MetaClass Self, [System.Runtime.InteropServices.In] string Name)
		{
			return TObjectHelper.ClassNameIs(Self, Name);
		}
		[TMethod(4u)]
		[return: TAliasType(typeof(_TClass))]
		public static _TClass ClassParent(TMethodMap.MetaClass Self)
		{
			return TObjectHelper.ClassParent(Self);
		}
		[TMethod(4u)]
		public static Type ClassInfo(TMethodMap.MetaClass Self)
		{
			return TObjectHelper.ClassInfo(Self);
		}
		[TMethod(4u)]
		public static bool InheritsFrom(TMethodMap.MetaClass Self, _TClass AClass)
		{
			return TObjectHelper.InheritsFrom(Self, AClass);
		}
		[TMethod(4u)]
		public static System.Reflection.MemberInfo MethodAddress(TMethodMap.MetaClass Self, [System.Runtime.InteropServices.In] string AName)
		{
			return TObjectHelper.MethodAddress(Self, AName);
		}
		[TMethod(4u)]
		public static string MethodName(TMethodMap.MetaClass Self, System.Reflection.MemberInfo ACode)
		{
			return TObjectHelper.MethodName(Self, ACode);
		}
		public object FieldAddress([System.Runtime.InteropServices.In] string AName)
		{
			return TObjectHelper.FieldAddress(this, AName);
		}
		public void Dispatch(ref object Message)
		{
			TObjectHelper.Dispatch(this, ref Message);
		}
		static TMethodMap()
		{
			System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(Borland.Delphi.Units.System).TypeHandle);
		}
		/// <summary>
		/// Unlike the public attribute classes, this class reference is `protected internal`, which
		/// matches the `internal` visibility of `TMethodMap`.
		/// </summary>
		[System.CLSCompliant(false), System.Runtime.InteropServices.ComVisible(false)]
		protected internal class MetaClass : _TClass
		{
			public static TMethodMap.MetaClass Instance;
			public MetaClass()
			{
				FInstanceTypeHandle = typeof(TMethodMap).TypeHandle;
			}
			static MetaClass()
			{
				Instance = new TMethodMap.MetaClass();
				System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(TMethodMap).TypeHandle);
			}
			/// <summary>
			/// Each call rebuilds the map by reflection over `ClassType`.
			/// </summary>
			public virtual object Create(Type ClassType)
			{
				return new TMethodMap(ClassType);
			}
		}
	}

}

namespace Borland.Delphi
{
	/// <summary>
	/// Marks a method as the handler for one integer message ID. `AllowMultiple = false` lets each
	/// method carry at most one ID.
	/// </summary>
	[System.AttributeUsage(System.AttributeTargets.Method, AllowMultiple = false)]
	[TUnitName("Borland.Delphi.System")]
	public class MessageMethodAttribute : Attribute
	{
		/// <summary>
		/// Internal and writable inside the assembly even though the public `ID` property is
		/// read-only.
		/// </summary>
		internal int FID;
		public MessageMethodAttribute(int AID)
		{
			FID = AID;
		}
		[System.ComponentModel.Browsable(false)]
		public int ID
		{
			get
			{
				return FID;
			}
		}
		static MessageMethodAttribute()
		{
			System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(Borland.Delphi.Units.System).TypeHandle);
		}
		[System.CLSCompliant(false), System.Runtime.InteropServices.ComVisible(false)]
		public class MetaClass : _TClass
		{
			public static MessageMethodAttribute.MetaClass Instance;
			public MetaClass()
			{
				FInstanceTypeHandle = typeof(MessageMethodAttribute).TypeHandle;
			}
			static MetaClass()
			{
				Instance = new MessageMethodAttribute.MetaClass();
				System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(MessageMethodAttribute).TypeHandle);
			}
			public virtual object Create(int AID)
			{
				return new MessageMethodAttribute(AID);
			}
		}
	}

}

namespace Borland.Delphi
{
	/// <summary>
	/// Internal object type with no state, built only on the same forwarding pattern as
	/// `TAliasTypeBase`.
	/// </summary>
	[TUnitName("Borland.Delphi.System")]
	internal class TFinalObject
	{
		public TFinalObject()
		{
		}
		public void Free()
		{
			TObjectHelper.Free(this);
		}
		[return: TAliasType(typeof(_TClass))]
		public _TClass ClassType()
		{
			return TObjectHelper.ClassType(this);
		}
		[TMethod(4u)]
		public static string ClassName(TFinalObject.MetaClass Self)
		{
			return TObjectHelper.ClassName(Self);
		}
		[TMethod(4u)]
		public static bool ClassNameIs(TFinalObject.MetaClass Self, [System.Runtime.InteropServices.In] string Name)
		{
			return TObjectHelper.ClassNameIs(Self, Name);
		}
		[TMethod(4u)]
		[return: TAliasType(typeof(_TClass))]
		public static _TClass ClassParent(TFinalObject.MetaClass Self)
		{
			return TObjectHelper.ClassParent(Self);
		}
		[TMethod(4u)]
		public static Type ClassInfo(TFinalObject.MetaClass Self)
		{
			return TObjectHelper.ClassInfo(Self);
		}
		[TMethod(4u)]
		public static bool InheritsFrom(TFinalObject.MetaClass Self, _TClass AClass)
		{
			return TObjectHelper.InheritsFrom(Self, AClass);
		}
		[TMethod(4u)]
		public static System.Reflection.MemberInfo MethodAddress(TFinalObject.MetaClass Self, [System.Runtime.InteropServices.In] string AName)
		{
			return TObjectHelper.MethodAddress(Self, AName);
		}
		[TMethod(4u)]
		public static string MethodName(TFinalObject.MetaClass Self, System.Reflection.MemberInfo ACode)
		{
			return TObjectHelper.MethodName(Self, ACode);
		}
		public object FieldAddress([System.Runtime.InteropServices.In] string AName)
		{
			return TObjectHelper.FieldAddress(this, AName);
		}
		public void Dispatch(ref object Message)
		{
			TObjectHelper.Dispatch(this, ref Message);
		}
		static TFinalObject()
		{
			System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(Borland.Delphi.Units.System).TypeHandle);
		}
		[System.CLSCompliant(false), System.Runtime.InteropServices.ComVisible(false)]
		protected internal class MetaClass : _TClass
		{
			public static TFinalObject.MetaClass Instance;
			public MetaClass()
			{
				FInstanceTypeHandle = typeof(TFinalObject).TypeHandle;
			}
			static MetaClass()
			{
				Instance = new TFinalObject.MetaClass();
				System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(TFinalObject).TypeHandle);
			}
			public virtual object Create()
			{
				return new TFinalObject();
			}
		}
	}

}

namespace Borland.Delphi
{
	/// <summary>
	/// Records the unit name a class belongs to, one per class. It is applied to itself because its
	/// declaration names it before its own definition.
	/// </summary>
	[System.AttributeUsage(System.AttributeTargets.Class, AllowMultiple = false)]
	[TUnitName("Borland.Delphi.System")]
	public class TUnitNameAttribute : Attribute
	{
		internal string FUnitName;
		public TUnitNameAttribute(string AName)
		{
			FUnitName = AName;
		}
		[System.ComponentModel.Browsable(false)]
		public string UnitName
		{
			get
			{
				return FUnitName;
			}
		}
		static TUnitNameAttribute()
		{
			System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(Borland.Delphi.Units.System).TypeHandle);
		}
		[System.CLSCompliant(false), System.Runtime.InteropServices.ComVisible(false)]
		public class MetaClass : _TClass
		{
			public static TUnitNameAttribute.MetaClass Instance;
			public MetaClass()
			{
				FInstanceTypeHandle = typeof(TUnitNameAttribute).TypeHandle;
			}
			static MetaClass()
			{
				Instance = new TUnitNameAttribute.MetaClass();
				System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(TUnitNameAttribute).TypeHandle);
			}
			/// <summary>
			/// Passes the name through unchanged, so a null or empty name is stored as given.
			/// </summary>
			public virtual object Create(string AName)
			{
				return new TUnitNameAttribute(AName);
			}
		}
	}

}
