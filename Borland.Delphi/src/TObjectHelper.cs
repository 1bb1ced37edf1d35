using System;
using System.Reflection;

namespace Borland.Delphi
{
	/// <summary>
	/// A metaclass: the class reference that stands for a type. FInstanceTypeHandle is set by each
	/// type's own MetaClass.
	/// </summary>
	[TUnitName("Borland.Delphi.System")]
	public class _TClass
	{
		protected internal RuntimeTypeHandle FInstanceTypeHandle;

		public _TClass()
		{
		}

		public _TClass(Type AType)
		{
			FInstanceTypeHandle = AType.TypeHandle;
		}

		public Type InstanceType
		{
			get { return Type.GetTypeFromHandle(FInstanceTypeHandle); }
		}

		static _TClass()
		{
			System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(Borland.Delphi.Units.System).TypeHandle);
		}
	}

	/// <summary>
	/// The methods every Delphi class has, done for any object or metaclass.
	/// </summary>
	[TUnitName("Borland.Delphi.System")]
	public class TObjectHelper
	{
		private const BindingFlags AllMembers = BindingFlags.Instance | BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic;

		public static void Free(object Self)
		{
			IDisposable Disposable = Self as IDisposable;
			if (Disposable != null)
				Disposable.Dispose();
		}

		public static _TClass ClassType(object Self)
		{
			return new _TClass(Self.GetType());
		}

		public static string ClassName(_TClass Self)
		{
			return Self.InstanceType.Name;
		}

		public static bool ClassNameIs(_TClass Self, string Name)
		{
			return string.Equals(ClassName(Self), Name, StringComparison.OrdinalIgnoreCase);
		}

		/// <summary>The metaclass of the base type, or null for System.Object.</summary>
		public static _TClass ClassParent(_TClass Self)
		{
			Type Parent = Self.InstanceType.BaseType;
			return Parent == null ? null : new _TClass(Parent);
		}

		public static Type ClassInfo(_TClass Self)
		{
			return Self.InstanceType;
		}

		public static bool InheritsFrom(_TClass Self, _TClass AClass)
		{
			return AClass != null && AClass.InstanceType.IsAssignableFrom(Self.InstanceType);
		}

		public static MemberInfo MethodAddress(_TClass Self, string AName)
		{
			foreach (MethodInfo Method in Self.InstanceType.GetMethods(AllMembers))
				if (string.Equals(Method.Name, AName, StringComparison.OrdinalIgnoreCase))
					return Method;
			return null;
		}

		public static string MethodName(_TClass Self, MemberInfo ACode)
		{
			return ACode != null && ACode.DeclaringType.IsAssignableFrom(Self.InstanceType) ? ACode.Name : null;
		}

		/// <summary>The value of the named field, or null when there is none.</summary>
		public static object FieldAddress(object Self, string AName)
		{
			for (Type T = Self.GetType(); T != null; T = T.BaseType)
			{
				FieldInfo Field = T.GetField(AName, AllMembers | BindingFlags.DeclaredOnly | BindingFlags.IgnoreCase);
				if (Field != null)
					return Field.GetValue(Self);
			}
			return null;
		}

		/// <summary>
		/// Calls the message method whose ID is the message's Msg, looked up in the message tables
		/// from the object's class up; without one, its DefaultHandler.
		/// </summary>
		public static void Dispatch(object Self, ref object Message)
		{
			object[] Args = new object[] { Message };
			int ID = MessageID(Message);
			MethodInfo Default = null;
			for (Type T = Self.GetType(); T != null; T = T.BaseType)
			{
				TMethodMap Map = new TMethodMap(T);
				if (Map[ID] != null)
				{
					Map[ID].Invoke(Self, Args);
					Message = Args[0];
					return;
				}
				if (Default == null)
					Default = Map.Default;
			}
			if (Default != null)
			{
				Default.Invoke(Self, Args);
				Message = Args[0];
			}
		}

		private static int MessageID(object Message)
		{
			if (Message is int)
				return (int)Message;
			Type T = Message.GetType();
			FieldInfo Field = T.GetField("Msg");
			if (Field != null)
				return Convert.ToInt32(Field.GetValue(Message));
			PropertyInfo Property = T.GetProperty("Msg");
			return Property != null ? Convert.ToInt32(Property.GetValue(Message, null)) : -1;
		}
	}
}

namespace Borland.Delphi.Units
{
	/// <summary>The System unit: its class constructor is what every unit's types run first.</summary>
	public class System
	{
		/// <summary>The exception being handled (set while an except block shows it).</summary>
		public static global::System.Exception ap;
	}
}
