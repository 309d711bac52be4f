package demo;

public class Outer {
    static int level;

    static void blink() {
        level = 1 - level;
        Inner.pause(100);
    }

    static class Inner {
        static void pause(int ms) {
            for (int i = 0; i < ms; i++) {
				Thread.yield();
            }
        }
    }
}
