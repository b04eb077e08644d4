using System.ComponentModel;
using AxGOLDMINEDDELib;
using Xunit;

// The ActiveX wrapper AxGoldMineDDE (001) as the agent desktop's form sets it up: created by the
// designer's code between BeginInit and EndInit, then called, its event coming back through the
// wrapper's multicaster.
public class ActiveXTests
{
	[Fact]
	public void GoldMineEventReachesHandlerWithWrapperAsSender()
	{
		using (AxGoldMineDDE dde = new AxGoldMineDDE())
		{
			object sender = null;
			string text = null;
			dde.OnGmDDEEvent += (s, e) => { sender = s; text = e.strEvent; };
			((ISupportInitialize)dde).BeginInit();
			((ISupportInitialize)dde).EndInit();

			dde.ShowGMDialog("0212345678");

			Assert.Same(dde, sender);
			Assert.Equal("0212345678", text);
		}
	}

	[Fact]
	public void CallBeforeControlIsCreatedThrows()
	{
		using (AxGoldMineDDE dde = new AxGoldMineDDE())
		{
			((ISupportInitialize)dde).BeginInit();

			Assert.Throws<AxHost.InvalidActiveXStateException>(() => dde.ShowGMDialog("0212345678"));
		}
	}
}
