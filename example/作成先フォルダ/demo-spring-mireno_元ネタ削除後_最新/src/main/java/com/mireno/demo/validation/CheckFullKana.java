package com.mireno.demo.validation;

import java.lang.annotation.*;

import jakarta.validation.*;
import jakarta.validation.constraints.Pattern;

@Pattern(regexp = "[\\u30A0-\\u30FF\\u3000]*")
@ReportAsSingleViolation
@Constraint(validatedBy = {})
@Target({ElementType.FIELD, ElementType.METHOD})
@Retention(RetentionPolicy.RUNTIME)
public @interface CheckFullKana {
	String message() default "全角カタカナで入力してください。";
	Class<?>[] groups() default {};
	Class<? extends Payload>[] payload() default {};
}
