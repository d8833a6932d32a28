/*
 * Static helpers that look up and close forms, either among the forms owned by a given form or
 * among the MDI children of a container. Each lookup matches forms by Name, and optionally also by
 * Tag. The array getters count the matches first, then allocate an array of exactly that size and
 * fill it in a second pass over the same collection.
 */
using System;
using System.Windows.Forms;

namespace Telsano.Utility
{
	/// <summary>
	/// Formを便利に扱うためのクラス
	/// </summary>
	public class AwFormUtility
	{
		private AwFormUtility()
		{
		}


		/// <summary>
		/// Formをアクティブします　※Stateは通常サイズにします
		/// </summary>
		/// <param name="target"></param>
		public static void ActivateWithStateNormal (Form target)
		{
			// Activate runs first, and only a minimized form is then restored, so a maximized form
			// stays maximized.
			target.Activate();
			if (target.WindowState == FormWindowState.Minimized)
			{
				target.WindowState = FormWindowState.Normal;
			}
		}


		/// <summary>
		/// 指定されたオーナー所有するFormのカウントを取得します
		/// </summary>
		/// <param name="owner"></param>
		/// <param name="targetName"></param>
		/// <returns></returns>
		public static int GetTargetOwnedFormsCount(Form owner, string targetName)
		{
			int resultCount = 0;
			// Names are compared with string equality, which is ordinal and case-sensitive, so
			// "Main" and "main" do not match.
			foreach(Form ownedForm in owner.OwnedForms)
			{
				if (ownedForm.Name == targetName)
				{
					resultCount++;
				}
			}
			return resultCount;
		}


		/// <summary>
		///	指定されたオーナー所有するFormのカウントをTagの値を含めて取得します
		/// </summary>
		/// <param name="owner"></param>
		/// <param name="targetName"></param>
		/// <param name="targetTag"></param>
		/// <returns></returns>
		public static int GetTargetOwnedFormsCount(Form owner, string targetName, object targetTag)
		{
			int resultCount = 0;
			foreach(Form ownedForm in owner.OwnedForms)
			{
				// object.Equals compares boxed numbers and strings by value, and two null tags
				// match. A Tag of 3 matches a targetTag of 3 but not 3L, because an int and a long
				// are never equal.
				if (ownedForm.Name == targetName && object.Equals(ownedForm.Tag, targetTag))
				{
					resultCount++;
				}
			}
			return resultCount;
		}


		/// <summary>
		/// 指定されたオーナー所有するFormの配列を取得します
		/// </summary>
		/// <param name="owner"></param>
		/// <param name="targetName"></param>
		/// <returns></returns>
		public static Form[] GetTargetOwnedForms(Form owner, string targetName)
		{
			Form[]	forms = null;
			// The count uses the same test as the fill loop below; if the two tests differed, the
			// array could overflow or be left with null slots.
			int target_count = GetTargetOwnedFormsCount(owner, targetName);
			// With no match the result is null, not an empty array, so callers must check for null
			// before reading Length.
			if (0 < target_count)
			{
				forms = new Form[target_count];
			}
			else
			{
				// リターンしちゃいます
				return null;
			}

			int count = 0;
			foreach(Form ownedForm in owner.OwnedForms)
			{
				if (ownedForm.Name == targetName)
				{
					// count ends equal to target_count because the collection is walked again with
					// the same test, filling in OwnedForms order.
					forms[count] = ownedForm;
					count++;
				}
			}
			return forms;
		}


		/// <summary>
		/// 指定されたオーナー所有するFormの配列をTagの値を含めて取得します
		/// </summary>
		/// <param name="owner"></param>
		/// <param name="targetName"></param>
		/// <param name="targetTag"></param>
		/// <returns></returns>
		public static Form[] GetTargetOwnedForms(Form owner, string targetName, object targetTag)
		{
			Form[]	forms = null;
			int target_count = GetTargetOwnedFormsCount(owner, targetName, targetTag);
			if (0 < target_count)
			{
				forms = new Form[target_count];
			}
			else
			{
				// リターンしちゃいます
				return null;
			}

			int count=0;
			foreach(Form ownedForm in owner.OwnedForms)
			{
				if (ownedForm.Name == targetName && object.Equals(ownedForm.Tag, targetTag))
				{
					forms[count] = ownedForm;
					count++;
				}
			}
			return forms;
		}


		/// <summary>
		/// 指定されたオーナー所有するFormのクローズを試みます
		/// </summary>
		/// <param name="owner"></param>
		/// <returns></returns>
		public static bool CloseOwnedForms(Form owner)
		{
			bool resultStatus=false;
			foreach(Form ownedForm in owner.OwnedForms)
			{
				ownedForm.Close();
			}
			// A form whose FormClosing handler cancels the close stays owned, so the length is not
			// zero and false is returned.
			if (owner.OwnedForms.Length == 0)
			{
				resultStatus = true;
			}
			return resultStatus;
		}
   
   
   
		/// <summary>
		/// MDIコンテナの子で指定されている配列のカウントを取得します
		/// </summary>
		/// <param name="mdiContainer"></param>
		/// <param name="targetName"></param>
		/// <returns></returns>
		public static int GetTargetMdiChildrenCount(Form mdiContainer, string targetName)
		{
			int resultCount = 0;
			// Uses the same matching as the owned-form count, applied to MdiChildren.
			foreach(Form mdiChild in mdiContainer.MdiChildren)
			{
				if (mdiChild.Name == targetName)
				{
					resultCount++;
				}
			}
			return resultCount;
		}


		/// <summary>
		/// MDIコンテナの子で指定されている配列のカウントをTagの値を含めて取得します
		/// </summary>
		/// <param name="mdiContainer"></param>
		/// <param name="targetName"></param>
		/// <param name="targetTag"></param>
		/// <returns></returns>
		public static int GetTargetMdiChildrenCount(Form mdiContainer, string targetName, object targetTag)
		{
			int resultCount = 0;
			foreach(Form mdiChild in mdiContainer.MdiChildren)
			{
				if (mdiChild.Name == targetName && object.Equals(mdiChild.Tag, targetTag))
				{
					resultCount++;
				}
			}
			return resultCount;
		}


		/// <summary>
		/// MDIコンテナの子で指定されている配列を取得します
		/// </summary>
		/// <param name="mdiContainer"></param>
		/// <param name="targetName"></param>
		/// <returns></returns>
		public static Form[] GetTargetMdiChildren(Form mdiContainer, string targetName)
		{
			Form[]	forms = null;
			// Uses the same count-then-fill scheme as GetTargetOwnedForms and returns null when no
			// child matches.
			int target_count = GetTargetMdiChildrenCount(mdiContainer, targetName);
			if (0 < target_count)
			{
				forms = new Form[target_count];
			}
			else
			{
				// リターンしちゃいます
				return null;
			}

			int count = 0;
			foreach(Form mdiChild in mdiContainer.MdiChildren)
			{
				if (mdiChild.Name == targetName)
				{
					forms[count] = mdiChild;
					count++;
				}
			}
			return forms;
		}


		/// <summary>
		/// MDIコンテナの子で指定されている配列をTagの値を含めて取得します
		/// </summary>
		/// <param name="mdiContainer"></param>
		/// <param name="targetName"></param>
		/// <param name="targetTag"></param>
		/// <returns></returns>
		public static Form[] GetTargetMdiChildren(Form mdiContainer, string targetName, object targetTag)
		{
			Form[]	forms = null;
			int target_count = GetTargetMdiChildrenCount(mdiContainer, targetName, targetTag);
			if (0 < target_count)
			{
				forms = new Form[target_count];
			}
			else
			{
				// リターンしちゃいます
				return null;
			}

			int count=0;
			foreach(Form mdiChild in mdiContainer.MdiChildren)
			{
				if (mdiChild.Name == targetName && object.Equals(mdiChild.Tag, targetTag))
				{
					forms[count] = mdiChild;
					count++;
				}
			}
			return forms;
		}
   
		
		/// <summary>
		/// MDIコンテナの子でCloseを試みます
		/// </summary>
		/// <param name="mdiContainer"></param>
		/// <returns></returns>
		public static bool CloseMdiChildren(Form mdiContainer)
		{
			bool resultStatus=false;
			foreach(Form mdiChild in mdiContainer.MdiChildren)
			{
				// Each child is asked to close in turn, and a child that refuses does not stop the
				// loop.
				mdiChild.Close();
			}
			// Returns true only when no child remains; for example, 3 children with 1 cancelling
			// its close gives false.
			if (mdiContainer.MdiChildren.Length == 0)
			{
				resultStatus = true;
			}
			return resultStatus;
		}
	}
}
