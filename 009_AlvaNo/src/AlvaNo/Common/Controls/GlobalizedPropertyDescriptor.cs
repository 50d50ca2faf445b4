/*
 * Wraps an existing PropertyDescriptor so that a property grid shows translated text. DisplayName
 * and Description are looked up in resources, and everything else (values, types, reset,
 * serialization, read-only state) is passed straight to the wrapped descriptor. The resource base
 * name is the component type's namespace and type name joined by a dot.
 */
namespace AlvaNo.Common.Controls
	{
	using System;
	using System.Resources;
	using System.Reflection;
	using System.ComponentModel;

	/// <summary>
	/// Summary description for GlobalizedPropertyDescriptor.
	/// </summary>
	public class GlobalizedPropertyDescriptor : PropertyDescriptor
	{
 		/// <summary>
 		/// The wrapped descriptor, which is also handed to the base constructor; every override
 		/// reads from it.
 		/// </summary>
 		private PropertyDescriptor basePropertyDescriptor;
		/// <summary>
		/// Hold the last text returned; each read of DisplayName or Description recomputes it
		/// instead of reusing these.
		/// </summary>
		private string localizedName = "" ;
		private string localizedDescription = "" ;

 		public GlobalizedPropertyDescriptor (PropertyDescriptor basePropertyDescriptor) : base ((MemberDescriptor) basePropertyDescriptor)
 		{
			this.basePropertyDescriptor = basePropertyDescriptor;
 		}

		public override bool CanResetValue(object component)
		{
			return basePropertyDescriptor.CanResetValue (component);
		}
		public override Type ComponentType
		{
			get
			{
				return basePropertyDescriptor.ComponentType;
			}
		}

		/// <summary>
		/// Looks up the wrapped display name in the component type's own assembly. For a property
		/// shown as "Radius" on MyApp.Shapes.Circle, the base name is "MyApp.Shapes.Circle" and the
		/// key is "Radius". A missing key gives null, so the untranslated name is shown.
		/// </summary>
		public override string DisplayName
		{
			get
			{
				string key = "" ;
				string incKey = "" ;
				key = basePropertyDescriptor.ComponentType.Namespace + '.' + basePropertyDescriptor.ComponentType.Name;
				incKey = basePropertyDescriptor.DisplayName;
				Assembly a=basePropertyDescriptor.ComponentType.Assembly;
				a.GetManifestResourceNames();
				ResourceManager resmgr = new ResourceManager(key, a);
				string name = resmgr.GetString(incKey);
				localizedName = name == null ? basePropertyDescriptor.DisplayName : name ;
				return localizedName;
			}
		}

		/// <summary>
		/// Uses the same base name, with the display name plus "Description" as the key, e.g.
		/// "RadiusDescription". The resources come from the assembly holding this class, not the
		/// component's. A missing key yields an empty description.
		/// </summary>
		public override string Description
		{
			get
			{
				string key = "" ;
				string incKey = "" ;
				key = basePropertyDescriptor.ComponentType.Namespace + '.' + basePropertyDescriptor.ComponentType.Name;
				incKey = basePropertyDescriptor.DisplayName + "Description";

				Assembly a=basePropertyDescriptor.ComponentType.Module.Assembly;
				ResourceManager resmgr = new ResourceManager(key, Assembly.GetExecutingAssembly());
				string description = resmgr.GetString(incKey);
				localizedDescription = description == null ? "" : description ;
				return localizedDescription;
			}
		}

		public override object GetValue(object component)
		{
			return basePropertyDescriptor.GetValue (component);
		}

		public override bool IsReadOnly
		{
			get
			{
				return basePropertyDescriptor.IsReadOnly;
			}
		}

		public override string Name
		{
			get
			{
				return basePropertyDescriptor.Name;
			}
		}

		public override Type PropertyType
		{
			get
			{
				return basePropertyDescriptor.PropertyType;
			}
		}

		public override void ResetValue(object component)
		{
			basePropertyDescriptor.ResetValue(component);
		}

		public override bool ShouldSerializeValue(object component)
		{
			return basePropertyDescriptor.ShouldSerializeValue(component);
		}

		public override void SetValue(object component, object value)
		{
			basePropertyDescriptor.SetValue(component, value);
		}
	}
}
