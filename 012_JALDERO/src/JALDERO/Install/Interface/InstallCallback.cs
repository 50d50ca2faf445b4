namespace JALDERO.Install.Interface
{
	//A callback interface is passed as argument to the install function.
	public interface InstallCallback
	{
		//Must be called at the beginning of the installation. 	    The minimum and maximum values for the progress range 	    must be specified.
		void Begin(int minimum, int maximum);
		void Begin();
		void SetPartRange(int minimum, int maximum);
		void SetRange(int minimum, int maximum);
		string Title { get; set; }
		string InfoText { get; set; }
		string PartInfoText { get; set; }
		void StepTo(int val);
		void PartStepTo(int val);

		void Increment(int val);
		void PartIncrement(int val);

		//The install engine call this function to determine if it 	    should abort. True should be returned if the user clicked 	    an abort button etc.
		bool IsAborting { get; }

		//This function must be called at the end of the 	    installation process. If success is false, the install process 	    was aborted either by the user or an error.
		void End(bool success);

		//The user set member can be used to pass arbitrary type class 	    instances to the callback's member functions. This greatly 	    increases the power of scripts. The user data variable is 	    initialized by the install function.
		object UserData { get; set; }

		string AddLog { get; set; }
		string AddMessage { get; set; }
		string AddLogMessage { get; set; }
		void ChangeLastMessage(string text);
		void ChangeLastMessage(ref string value, string comp);

	}
}
