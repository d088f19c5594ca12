using System;
using System.Collections;
using System.Windows.Forms;

namespace Zalvevik.PIM
{
	#region Class zalvevikItemCollection
	/// <summary>
	/// Base of the item collections that galriDex and the controls expose. Every change is told to
	/// the owner: an owner that is a control is invalidated, so it redraws.
	/// </summary>
	public class zalvevikItemCollection<T> : CollectionBase
	{
		/// <summary>
		/// The component or control that holds this collection.
		/// </summary>
		private object m_objOwner;

		public zalvevikItemCollection(object objOwner)
		{
			m_objOwner = objOwner;
		}

		/// <summary>
		/// Adds an item at the end and returns its index.
		/// </summary>
		public int Add(T item)
		{
			return List.Add(item);
		}

		/// <summary>
		/// The item at the index.
		/// </summary>
		public T this[int nIndex]
		{
			get { return (T) List[nIndex]; }
			set { List[nIndex] = value; }
		}

		/// <summary>
		/// Tells the owner that the collection or one of its items has changed.
		/// </summary>
		protected void OnChanged()
		{
			Control ctlOwner = m_objOwner as Control;

			if(ctlOwner != null)
				ctlOwner.Invalidate();
		}

		protected override void OnInsertComplete(int nIndex, object value)
		{
			OnChanged();
		}

		protected override void OnRemoveComplete(int nIndex, object value)
		{
			OnChanged();
		}

		protected override void OnSetComplete(int nIndex, object oldValue, object newValue)
		{
			OnChanged();
		}

		protected override void OnClearComplete()
		{
			OnChanged();
		}
	}
	#endregion

	/// <summary>
	/// The appointments whose alarms a <see cref="galriDex"/> watches.
	/// </summary>
	public class AlarmItemCollection : zalvevikItemCollection<zalvevikAppointmentItem>
	{
		public AlarmItemCollection(galriDex objOwner) : base(objOwner)
		{
		}
	}

	/// <summary>
	/// The appointments of a control. A change to one of them also redraws the owner.
	/// </summary>
	public class AppointmentItemCollection : zalvevikItemCollection<zalvevikAppointmentItem>
	{
		public AppointmentItemCollection(object objOwner) : base(objOwner)
		{
		}

		private void OnItemChanged(zalvevikAppointmentItem item, zalvevikAppointmentItem.Property prop)
		{
			OnChanged();
		}

		protected override void OnInsertComplete(int nIndex, object value)
		{
			((zalvevikAppointmentItem) value).PropertyChanged += new zalvevikAppointmentItem.PropChangeHandler(OnItemChanged);
			base.OnInsertComplete(nIndex, value);
		}

		protected override void OnRemoveComplete(int nIndex, object value)
		{
			((zalvevikAppointmentItem) value).PropertyChanged -= new zalvevikAppointmentItem.PropChangeHandler(OnItemChanged);
			base.OnRemoveComplete(nIndex, value);
		}

		protected override void OnClear()
		{
			foreach(zalvevikAppointmentItem item in List)
				item.PropertyChanged -= new zalvevikAppointmentItem.PropChangeHandler(OnItemChanged);
		}
	}

	/// <summary>
	/// The contacts of a control.
	/// </summary>
	public class ContactItemCollection : zalvevikItemCollection<zalvevikContactItem>
	{
		public ContactItemCollection(object objOwner) : base(objOwner)
		{
		}
	}

	/// <summary>
	/// The locations of a control.
	/// </summary>
	public class LocationItemCollection : zalvevikItemCollection<zalvevikLocationItem>
	{
		public LocationItemCollection(object objOwner) : base(objOwner)
		{
		}
	}

	/// <summary>
	/// The day formats of a control.
	/// </summary>
	public class DayFormatCollection : zalvevikItemCollection<zalvevikDayFormat>
	{
		public DayFormatCollection(object objOwner) : base(objOwner)
		{
		}
	}
}
