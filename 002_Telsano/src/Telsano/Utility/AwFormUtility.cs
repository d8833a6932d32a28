/*
 * Static helpers for windows: bringing a form forward from minimized, and counting, finding or
 * closing the forms a form owns or the MDI children of a container. Matching is by Name, and
 * optionally also by Tag. Each array lookup first calls the matching count method to size its
 * result, then walks the same collection again to fill it in order. When nothing matches, the
 * lookups return null rather than an empty array. The close methods call Close on every form and
 * report whether the collection is empty afterwards.
 */
using System;
using System.Windows.Forms;

namespace Telsano.Utility
{
	/// <summary> Form 操作に関する静的なメソッドを提供します。このクラスは継承できません。 </summary>
	public class AwFormUtility
	{
		private AwFormUtility()
		{
		}

		#region 静的メソッド

		/// <summary>前面に表示して、最小化を解除します。</summary>
		public static void ActivateWithStateNormal(Form target)
		{
			// Activates first, then lifts a minimized window to Normal; a maximized or normal
			// window keeps its state.
			target.Activate();
			
			if(target.WindowState == FormWindowState.Minimized){
				target.WindowState = FormWindowState.Normal;
			}
		}

		/// <summary>対象となる OwnedForm の数を返します。</summary>
		public static int GetTargetOwnedFormsCount(Form owner , string targetName)
		{
			int ownedFormsCount , i;

			// Name is compared with the string == operator, so matching is ordinal and
			// case-sensitive.
			for(i = 0 , ownedFormsCount = 0 ; i< owner.OwnedForms.Length ; i++){
				if(owner.OwnedForms[i].Name == targetName){
					ownedFormsCount++;
				}
			}

			return ownedFormsCount;
		}

		/// <summary>対象となる OwnedForm の数を返します。</summary>
		public static int GetTargetOwnedFormsCount(Form owner , string targetName , object targetTag)
		{
			int ownedFormsCount , i;

			for(i = 0 , ownedFormsCount = 0 ; i< owner.OwnedForms.Length ; i++){
				// object.Equals treats two null tags as equal and otherwise calls Equals on the
				// form's tag, so a null targetTag selects forms that have no Tag.
				if(owner.OwnedForms[i].Name == targetName
					&& object.Equals(owner.OwnedForms[i].Tag , targetTag)){
					ownedFormsCount++;
				}
			}

			return ownedFormsCount;
		}

		/// <summary>対象となる OwnedForms 配列を返します。</summary>
		public static Form[] GetTargetOwnedForms(Form owner , string targetName)
		{
			Form[] ownedForms = null;

			int ownedFormCount = GetTargetOwnedFormsCount(owner , targetName);

			// Zero matches returns null, so callers must test for null before indexing the result.
			if(0 < ownedFormCount){
				ownedForms = new Form[ownedFormCount];
			}else{
				return null;
			}

			int ownedFormsCounter = 0;
			for(int i = 0 ; i< owner.OwnedForms.Length ; i++){
				if(owner.OwnedForms[i].Name == targetName){
					// Results keep the order of OwnedForms, and the test is the same one the count
					// used, so the filled array matches its size.
					ownedForms[ownedFormsCounter] = owner.OwnedForms[i];
					ownedFormsCounter++;
				}
			}

			return ownedForms;
		}

		/// <summary>対象となる OwnedForms 配列を返します。</summary>
		public static Form[] GetTargetOwnedForms(Form owner , string targetName , object targetTag)
		{
			Form[] ownedForms = null;

			int ownedFormCount = GetTargetOwnedFormsCount(owner , targetName , targetTag);

			if(0 < ownedFormCount){
				ownedForms = new Form[ownedFormCount];
			}else{
				return null;
			}

			int ownedFormsCounter = 0;
			for(int i = 0 ; i< owner.OwnedForms.Length ; i++){
				if(owner.OwnedForms[i].Name == targetName && object.Equals(owner.OwnedForms[i].Tag , targetTag)){
					ownedForms[ownedFormsCounter] = owner.OwnedForms[i];
					ownedFormsCounter++;
				}
			}

			return ownedForms;
		}

		/// <summary> OwnedForms を close する。OwnedForms が 0 なら true </summary>
		public static bool CloseOwnedForms(Form owner)
		{
			bool isClosed = false;

			// A form whose closing is cancelled by a FormClosing handler stays owned, so the
			// result becomes false; true also comes back when there were no owned forms to begin
			// with.
			foreach(Form ownedForm in owner.OwnedForms){
				ownedForm.Close();
			}

			if(owner.OwnedForms.Length == 0){
				isClosed = true;
			}

			return isClosed;
		}

		/// <summary>対象となる MdiChildren の数を返します。</summary>
		public static int GetTargetMdiChildrenCount(Form mdiContainer , string targetName)
		{
			int mdiChildrenCount , i;

			// Same Name test as the owned-form count, applied to the container's MdiChildren.
			for(i = 0 , mdiChildrenCount = 0 ; i< mdiContainer.MdiChildren.Length ; i++){
				if(mdiContainer.MdiChildren[i].Name == targetName){
					mdiChildrenCount++;
				}
			}

			return mdiChildrenCount;
		}

		/// <summary>対象となる MdiChildren の数を返します。</summary>
		/// <param name="mdiContainer">MdiContainer。</param>
		/// <param name="targetName">検査の対象を絞る Name。</param>
		/// <param name="targetTag">検査の対象を絞る Tag。</param>
		public static int GetTargetMdiChildrenCount(Form mdiContainer , string targetName , object targetTag)
		{
			int mdiChildrenCount , i;

			for(i = 0 , mdiChildrenCount = 0 ; i< mdiContainer.MdiChildren.Length ; i++){
				if(mdiContainer.MdiChildren[i].Name == targetName
					&& object.Equals(mdiContainer.MdiChildren[i].Tag , targetTag)){
					mdiChildrenCount++;
				}
			}

			return mdiChildrenCount;
		}

		/// <summary>対象となる Form 配列を返します。</summary>
		public static Form[] GetTargetMdiChildren(Form mdiContainer , string targetName)
		{
			Form[] mdiChildren = null;

			int mdiChildrenCount = GetTargetMdiChildrenCount(mdiContainer , targetName);

			// As with owned forms, no match gives null instead of an empty array.
			if(0 < mdiChildrenCount){
				mdiChildren = new Form[mdiChildrenCount];
			}else{
				return null;
			}

			int mdiChildrenCounter = 0;
			for(int i = 0 ; i< mdiContainer.MdiChildren.Length ; i++){
				if(mdiContainer.MdiChildren[i].Name == targetName){
					mdiChildren[mdiChildrenCounter] = mdiContainer.MdiChildren[i];
					mdiChildrenCounter++;
				}
			}

			return mdiChildren;
		}

		/// <summary>対象となる Form 配列を返します。</summary>
		/// <param name="mdiContainer">MdiContainer.</param>
		/// <param name="targetName">検査の対象を絞る Name。</param>
		/// <param name="targetTag">検査の対象を絞る Tag。</param>
		public static Form[] GetTargetMdiChildren(Form mdiContainer , string targetName , object targetTag)
		{
			Form[] mdiChildren = null;

			int mdiChildrenCount = GetTargetMdiChildrenCount(mdiContainer , targetName , targetTag);

			if(0 < mdiChildrenCount){
				mdiChildren = new Form[mdiChildrenCount];
			}else{
				return null;
			}

			int mdiChildrenCounter = 0;
			// Matches use the same Name and Tag test as the count above, and fill the array in
			// MdiChildren order.
			for(int i = 0 ; i< mdiContainer.MdiChildren.Length ; i++){
				if(mdiContainer.MdiChildren[i].Name == targetName
					&& object.Equals(mdiContainer.MdiChildren[i].Tag , targetTag)){
					mdiChildren[mdiChildrenCounter] = mdiContainer.MdiChildren[i];
					mdiChildrenCounter++;
				}
			}

			return mdiChildren;
		}

		/// <summary> MdiChildren を close する。MdiChildren が 0 なら true </summary>
		public static bool CloseMdiChildren(Form mdiContainer)
		{
			bool isClosed = false;

			// Returns true only when no MDI child remains after the Close calls; for example, a
			// child whose closing is cancelled makes the result false.
			foreach(Form mdiChild in mdiContainer.MdiChildren){
				mdiChild.Close();
			}

			if(mdiContainer.MdiChildren.Length == 0){
				isClosed = true;
			}

			return isClosed;
		}

		#endregion
	}
}
