/*
 * Tracks which calendar days are selected, either as one continuous range (m_dtSelectedFrom to
 * m_dtSelectedTo) or as a set of single dates in an ArrayList. The mouse and keyboard handlers
 * update both according to the selection mode and the Control and Shift keys. Each handler ends by
 * recording the date it was given, and a later Shift action on a set uses that date as its anchor.
 * IsDateSelected and ExistsSelected read the result.
 */
using System;
using System.Windows.Forms;
using System.Collections;

namespace Zalvevik.PIM
{
	#region Class SelectionsDates
	/// <summary>
	/// Gestion des dates sélectionnées (sélection continue ou aléatoire).
	/// </summary>
	public class SelectionsDates
	{
		#region Private Attributes

		/// <summary>
		/// The range is empty whenever From is later than To; the constructor and the clear methods
		/// encode that as From = MinValue plus one day and To = MinValue.
		/// </summary>
		private DateTime m_dtSelectedFrom;
		private DateTime m_dtSelectedTo;

		private DateTime m_dtCurrentSelectedDate ;
		/// <summary>
		/// Holds boxed DateTime values; Contains and Remove compare with DateTime equality, so a
		/// date matches only if its time of day is identical too.
		/// </summary>
		private ArrayList m_collSelectedDates = null;

		#endregion Private Attributes

		#region Constructors

		public SelectionsDates()
		{
			m_collSelectedDates = new ArrayList();
			m_dtSelectedFrom = DateTime.MinValue.AddDays(1);
			m_dtSelectedTo = DateTime.MinValue;
			m_dtCurrentSelectedDate = DateTime.MinValue;
		}

		#endregion Constructors

		#region Properties

		public DateTime SelectedFrom {
			get {
				return m_dtSelectedFrom;
			}
			set {
				m_dtSelectedFrom = value;
			}
		}

		public DateTime SelectedTo {
			get {
				return m_dtSelectedTo;
			}
			set {
				m_dtSelectedTo = value;
			}
		}
	

		public DateTime CurrentSelectedDate {
			get {
				return m_dtCurrentSelectedDate;
			}
			set {
				m_dtCurrentSelectedDate = value;
			}
		}

		
		public ArrayList CollSelectedDates {
			get {
				return m_collSelectedDates;
			}
		}
	
		
		#endregion
		
		#region Public Methods
		
	
		public bool ExistsSelected()
		{
			 // True when the range is non-empty or the set has at least one date.
			 return ( (m_dtSelectedFrom <= m_dtSelectedTo) ||  (m_collSelectedDates.Count> 0) );			
		}

		public void ClearContinuousSelection()
		{
			m_dtSelectedFrom = DateTime.MinValue.AddDays(1);
			m_dtSelectedTo = DateTime.MinValue;
		}

		public void ClearRandomSelection()
		{
			m_collSelectedDates.Clear();
		}

		public void ClearAllSelections()
		{
			ClearContinuousSelection();
			ClearRandomSelection();
		}

		public bool IsDateSelected(DateTime dtDate)
		{
			bool bSelected = false;

			// The range wins; the set is searched only while the range is empty. The handlers
			// leave at most one of the two non-empty.
			if( m_dtSelectedFrom <= m_dtSelectedTo)
			{
				bSelected = ( (m_dtSelectedFrom <= dtDate) && (dtDate <= m_dtSelectedTo)  );
			}
			else
			{
				bSelected = m_collSelectedDates.Contains(dtDate);
			}

			return bSelected;
		}
	
		public void OnMouseSelectDate(DateTime dtDateSelected, enumSelectedMode enumSelMode, Keys kKey)
		{
			bool bControlKeyDown ;
			bool bShiftKeyDown;
			DateTime dtCurrentDate;

			if(enumSelMode == enumSelectedMode.None )
			{
				m_collSelectedDates.Clear();
				m_dtSelectedFrom = DateTime.MinValue.AddDays(1);
				m_dtSelectedTo = DateTime.MinValue;
			}
			else if(enumSelMode == enumSelectedMode.Single )
			{
				// Un seul jour sélectionnable sans mode continu ou aléaoire
				m_collSelectedDates.Clear();

				m_dtSelectedFrom = dtDateSelected;
				m_dtSelectedTo = dtDateSelected;
			}
			else if(enumSelMode == enumSelectedMode.Multiple )
			{
				//Sélection multiple avec mode continu ou aléatoire
				// Trouver le statut des touches control et shift
				bControlKeyDown = !((((int) kKey) & ((int) Keys.Control)) == 0);

				bShiftKeyDown = !((((int) kKey) & ((int) Keys.Shift)) == 0);

				// Control turns the range into set entries one day at a time, then toggles the
				// clicked date. Example: with range 3–5 May, Ctrl-click 4 May gives the set {3,
				// 5}. The loop empties the range as it advances From, and the lines after it
				// restore the standard empty encoding.
				if(bControlKeyDown)
				{
					// Rendre la période sélectionnée aléatoire
					while(m_dtSelectedFrom <= m_dtSelectedTo)
					{
						if(!m_collSelectedDates.Contains(m_dtSelectedFrom ))
							m_collSelectedDates.Add( m_dtSelectedFrom);
						m_dtSelectedFrom = m_dtSelectedFrom.AddDays(1);
					}

					// Sélectionner la date cliquée
					if(!m_collSelectedDates.Contains(dtDateSelected))
						m_collSelectedDates.Add(dtDateSelected);
					else
						m_collSelectedDates.Remove(dtDateSelected);

					m_dtSelectedFrom = DateTime.MinValue.AddDays(1);
					m_dtSelectedTo = DateTime.MinValue;
				}
				else if(bShiftKeyDown)
				{
					// Trouver la sélection continue clamp l'ancienne à la date cliquée
					if(m_collSelectedDates.Count>0)
					{
						// Shift with a set discards the set and rebuilds a range from the previous
						// clicked date to the new one. Example: previous date 10, Shift-click 7
						// gives 7–10.
						dtCurrentDate = m_dtCurrentSelectedDate;

						m_collSelectedDates.Clear();

						if(m_dtSelectedTo < m_dtSelectedFrom)
						{
							m_dtSelectedFrom = dtCurrentDate;
							m_dtSelectedTo = dtCurrentDate;
						}

						if(dtDateSelected < m_dtSelectedFrom)
						{
							// Clicking before the range makes the old From the new end. Example:
							// with range 5–8, Shift-click 2 gives 2–5, not 2–8.
							m_dtSelectedTo = m_dtSelectedFrom;
							m_dtSelectedFrom =dtDateSelected;
						}
						else
							m_dtSelectedTo = dtDateSelected;

					}
					else if(m_dtSelectedTo < m_dtSelectedFrom)
					{
						m_dtSelectedFrom = dtDateSelected;
						m_dtSelectedTo = dtDateSelected;
					}
					else if(dtDateSelected < m_dtSelectedFrom)
					{
						m_dtSelectedTo = m_dtSelectedFrom;
						m_dtSelectedFrom = dtDateSelected;
					}
					else
						m_dtSelectedTo = dtDateSelected;
				}
				else
				{
					m_collSelectedDates.Clear();

					m_dtSelectedFrom = dtDateSelected;
					m_dtSelectedTo = dtDateSelected;
				}

			}

			// Stored in every mode, None included, so the next Shift action has an anchor.
			m_dtCurrentSelectedDate = dtDateSelected;

		}

		public void OnKeyDownSelectDate(DateTime dtDateSelected, enumSelectedMode enumSelMode, Keys kKey)
		{
			DateTime dtCurrentDate;

			// After this reset, the later tests cannot match None, so the state stays cleared.
			if(enumSelMode == enumSelectedMode.None )
			{
				m_collSelectedDates.Clear();

				m_dtSelectedFrom = DateTime.MinValue.AddDays(1);
				m_dtSelectedTo = DateTime.MinValue;
			}

			
			
			if(enumSelMode == enumSelectedMode.Single )
			{
				// Un seul jour sélectionnable sans mode continu ou aléaoire
				m_collSelectedDates.Clear();

				m_dtSelectedFrom = dtDateSelected;
				m_dtSelectedTo = dtDateSelected;
			}
			else if(enumSelMode == enumSelectedMode.Multiple )
			{
				//Sélection multiple en mode continu
				// Trouver le statut de la touche shift
				if(((int) kKey & (int) Keys.Shift) != 0)
				{
					// Trouver la sélection continue clamp l'ancienne à la date cliquée
					if(m_collSelectedDates.Count>0)
					{
						dtCurrentDate = m_dtCurrentSelectedDate;

						m_collSelectedDates.Clear();

						if(m_dtSelectedTo < m_dtSelectedFrom)
						{
							m_dtSelectedFrom = dtCurrentDate;
							m_dtSelectedTo = dtCurrentDate;
						}

						if(dtDateSelected < m_dtSelectedFrom)
						{
							m_dtSelectedTo = m_dtSelectedFrom;
							m_dtSelectedFrom =dtDateSelected;
						}
						else
							m_dtSelectedTo = dtDateSelected;

					}
					else if(m_dtSelectedTo < m_dtSelectedFrom)
					{
						m_dtSelectedFrom = dtDateSelected;
						m_dtSelectedTo = dtDateSelected;
					}
					else if(dtDateSelected < m_dtSelectedFrom)
						m_dtSelectedFrom = dtDateSelected;
					else 
						m_dtSelectedTo = dtDateSelected;
				}
				else
				{
					m_collSelectedDates.Clear();

					m_dtSelectedFrom = dtDateSelected;
					m_dtSelectedTo = dtDateSelected;
				}

			}

			m_dtCurrentSelectedDate = dtDateSelected;

		}
		
		#endregion	Public Methods
	}
	#endregion Class SelectionsDates

}
