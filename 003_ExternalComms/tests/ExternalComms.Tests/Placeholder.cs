using Xunit;
public class Placeholder { [Fact] public void Builds() { Assert.NotNull(typeof(ExternalComms.ExternalCommController)); } }
