// Stand-in for Windows Forms' AxHost, the ActiveX host: Mono's AxHost is an empty shell and there
// is no COM. It lives in the wrapper's namespace, so AxSKIcmp derives from it in place of
// System.Windows.Forms.AxHost, and it holds only what AxSKIcmp and the demos' designer code use.
namespace AxSKICMPLib
{
	using System;
	using System.ComponentModel;
	using System.Linq;
	using System.Reflection;
	using System.Runtime.InteropServices;
	using System.Runtime.InteropServices.ComTypes;
	using System.Windows.Forms;

	public abstract class AxHost : Control, ISupportInitialize
	{
		private readonly Guid clsid;

		private object ocx;

		protected AxHost(string clsid)
		{
			this.clsid = new Guid(clsid);
		}

		[AttributeUsage(AttributeTargets.Class)]
		public sealed class ClsidAttribute : Attribute
		{
			public ClsidAttribute(string clsid)
			{
				Value = clsid;
			}

			public string Value { get; }
		}

		public enum ActiveXInvokeKind
		{
			MethodInvoke,
			PropertyGet,
			PropertySet
		}

		public class InvalidActiveXStateException : Exception
		{
			public InvalidActiveXStateException(string name, ActiveXInvokeKind kind)
				: base(kind + " of " + name + " before the control was created")
			{
			}
		}

		protected delegate void AboutBoxDelegate();

		/// <summary>
		/// The about box is the designer's verb; there is no designer here.
		/// </summary>
		protected void SetAboutBoxDelegate(AboutBoxDelegate d)
		{
		}

		/// <summary>
		/// The control's saved state. Nothing is saved, so it stays as the designer code sets it.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public System.Windows.Forms.AxHost.State OcxState { get; set; }

		/// <summary>
		/// Advises a sink on the source's connection point for the event interface, as COM does.
		/// </summary>
		public class ConnectionPointCookie
		{
			private readonly IConnectionPoint connectionPoint;

			private readonly int cookie;

			public ConnectionPointCookie(object source, object sink, Type eventInterface)
			{
				Guid iid = eventInterface.GUID;
				((IConnectionPointContainer)source).FindConnectionPoint(ref iid, out connectionPoint);
				connectionPoint.Advise(sink, out cookie);
			}

			public void Disconnect()
			{
				connectionPoint.Unadvise(cookie);
			}
		}

		public void BeginInit()
		{
		}

		public void EndInit()
		{
			CreateOcx();
		}

		protected override void OnHandleCreated(EventArgs e)
		{
			CreateOcx();
			base.OnHandleCreated(e);
		}

		/// <summary>
		/// Creates the control the way CreateObject finds a class of the program: the loaded class
		/// whose Guid is the CLSID and that is no COM import.
		/// </summary>
		private void CreateOcx()
		{
			if (ocx != null)
			{
				return;
			}
			Type type = AppDomain.CurrentDomain.GetAssemblies().SelectMany(LoadableTypes).First(t => t.GUID == clsid && !t.IsImport);
			ocx = Activator.CreateInstance(type);
			AttachInterfaces();
			CreateSink();
		}

		private static Type[] LoadableTypes(Assembly assembly)
		{
			try
			{
				return assembly.GetTypes();
			}
			catch (ReflectionTypeLoadException e)
			{
				return e.Types.Where(t => t != null).ToArray();
			}
		}

		protected object GetOcx()
		{
			return ocx;
		}

		protected virtual void AttachInterfaces()
		{
		}

		protected virtual void CreateSink()
		{
		}

		protected virtual void DetachSink()
		{
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && ocx != null)
			{
				DetachSink();
			}
			base.Dispose(disposing);
		}
	}
}
